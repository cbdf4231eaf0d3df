' Shows the sign records of one category (posts, plates or maintenance) whose upload did not
' finish, reading them from the local SQL Server Compact database through the shared
' SignRateSQLConnection. The category-taking constructor stores the category, writes the message,
' then calls InitializeGrid, which runs GetDetails. The category must be set before that call
' because GetDetails picks its query from it. A null or empty result replaces the message and
' disables export; otherwise the rows fill the grid and the count label. Export writes the grid's
' table to XML, and the retry and exit buttons only raise events for the hosting form to handle.
Imports SignRateClassLib.SignRateData
Imports System.Data.SqlServerCe

Public Class UploadFailedPanel

#Region " Event Declarations"
    ''' <summary>
    ''' Raised with the button's own sender and arguments; the panel does no retry work itself, so
    ''' the host must handle this event.
    ''' </summary>
    Public Event TryAgainClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event ExitClicked(ByVal sender As Object, ByVal e As EventArgs)
#End Region

    ''' <summary>
    ''' Selects which tables GetDetails queries; the lowercased name is placed in the messages, so
    ''' Plate gives "sign plate records".
    ''' </summary>
    Public Enum UploadCategory
        Post
        Plate
        Maintenance
    End Enum

    ''' <summary>
    ''' Set only in the constructor; the parameterless constructor leaves it at Post, the enum's
    ''' first member, and loads no grid.
    ''' </summary>
    Private _category As UploadCategory

    Public ReadOnly Property Category() As UploadCategory
        Get
            Return _category
        End Get
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal uCategory As UploadCategory)
        InitializeComponent()
        'record the category of upload
        _category = uCategory
        'configure the label message
        lblMessage.Text = String.Format("Failed to upload all sign {0} records." _
                                        & "  Review the upload error details below.  " _
                                        & "Make necessary corrections and retry upload." _
                                        & "  Error details can be exported for review when " _
                                        & "making corrections if needed." _
                                        & "  If you have questions email support@roads.example or call (555)555-0100.", uCategory.ToString.ToLower)
        'configure the grid
        InitializeGrid()
    End Sub

    ''' <summary>
    ''' Fills the grid once; when details cannot be loaded, the fallback text overwrites the message
    ''' the constructor wrote.
    ''' </summary>
    Private Sub InitializeGrid()
        Dim dt As DataTable
        dt = GetDetails()
        ' GetDetails returns Nothing when the query throws, and zero rows means no record is still
        ' pending; both cases leave the grid unbound, so export stays off.
        If dt Is Nothing OrElse dt.Rows.Count < 1 Then
            'cannot display the failed upload grid
            lblMessage.Text = String.Format("Failed to upload all sign {0} records." _
                                             & " UNABLE TO LOAD FAILURE DETAILS.  " _
                                             & "Please email IT support at support@roads.example" _
                                             & " or call (555)555-0100.", Category.ToString.ToLower)
            btnExport.Enabled = False
        Else
            btnExport.Enabled = True
            DataGridView1.DataSource = dt
            ' Shows the number of failed records, so 3 rows gives "3".
            lblFailedCount.Text = dt.Rows.Count.ToString
        End If
    End Sub
    ''' <summary>
    ''' Each query returns one row per record whose insert, update or delete flag is set but whose
    ''' matching finished flag is still 0. FailedAction and ErrorMessage take the first non-null
    ''' sync error in insert, update, delete order. A row with both an insert and an update error
    ''' therefore reports INSERT, and a row with no error text gets nulls in both columns.
    ''' </summary>
    Private Function GetDetails() As DataTable
        Dim data As New DataTable
        Dim cmd As New SqlCeCommand
        With cmd
            .Connection = SignRateSQLConnection
            .CommandType = CommandType.Text
            Select Case _category
                Case UploadCategory.Post
                    .CommandText = "select RoadNumber,Milepost,SideOfRoad, " _
                                        & "SignPostTypeCode as PostType,case " _
                                        & "when syncInsertError is not null then 'INSERT' " _
                                        & " when syncUpdateError is not null then 'UPDATE' " _
                                        & " when syncDeleteError is not null then 'DELETE' " _
                                        & "end AS FailedAction,case when syncInsertError " _
                                        & "is not null then syncInsertError " _
                                        & " when syncUpdateError is not null" _
                                        & " then syncUpdateError " _
                                        & " when syncDeleteError is not null then " _
                                        & "syncDeleteError " _
                                        & "end AS ErrorMessage " _
                                        & "FROM SignPosts sp " _
                                        & "Join RoadMaster rm on " _
                                        & "sp.roadid=rm.roadid " _
                                        & "JOIN SignPostType spt " _
                                        & "ON sp.SignPostTypeID=spt.SignPostTypeID " _
                                        & "WHERE (InsertFlag=1 AND syncInsertFinished=0) " _
                                        & "OR (UpdateFlag=1 AND syncUpdateFinished=0) " _
                                        & "OR (DeleteFlag=1 AND syncDeleteFinished=0)"
                Case UploadCategory.Plate
                    .CommandText = "select RoadNumber,Milepost,SideOfRoad," _
                                        & "SignPostTypeCode,SerialNumber,MountPosition," _
                                        & "spl.DateInstalled,case " _
                                        & "when spl.syncInsertError is not null then 'INSERT' " _
                                        & " when spl.syncUpdateError is not null then 'UPDATE' " _
                                        & " when spl.syncDeleteError is not null then 'DELETE' " _
                                        & "end AS FailedAction,case when spl.syncInsertError " _
                                        & "is not null then spl.syncInsertError " _
                                        & " when spl.syncUpdateError is not null" _
                                        & " then spl.syncUpdateError " _
                                        & " when spl.syncDeleteError is not null then " _
                                        & "spl.syncDeleteError " _
                                        & "end AS ErrorMessage " _
                                        & "FROM SignPlates spl " _
                                        & "JOIN SignPosts sp ON spl.signpostid = sp.signPostID " _
                                        & "Join RoadMaster rm on sp.roadid=rm.roadid " _
                                        & "join SignPostType spt " _
                                        & "on sp.signposttypeid = spt.signposttypeid " _
                                        & "WHERE (spl.InsertFlag=1 AND spl.syncInsertFinished=0) " _
                                        & "OR (spl.UpdateFlag=1 AND spl.syncUpdateFinished=0) " _
                                        & "OR (spl.DeleteFlag=1 AND spl.syncDeleteFinished=0)"
                    'maintenance
                Case UploadCategory.Maintenance
                    ' A maintenance row points at either a post or a plate. When SignPostID is
                    ' null, milepost and side of road come from the plate's post through sp2, and
                    ' ObjectType is 'Plate'. Status 1 is shown as a request with the request date
                    ' and 'N/A' for By. Any other status is shown as history with MaintenanceDate
                    ' and MaintenanceBy. The road is matched through either post, and plate type
                    ' falls back to 'N/A' when there is no sign code.
                    .CommandText = "select RoadNumber," _
                & "case when m.SignPostID is null then sp2.Milepost else sp.Milepost end " _
                & "as Milepost,case when m.SignPostID is null then sp2.SideOfRoad else sp.SideOfRoad " _
                & "end as SideOfRoad, " _
                & "case when m.SignPostID is null then 'Plate' else 'Post' " _
                & "end AS ObjectType,case when SignCode is null " _
                & "then 'N/A' else SignCode end as PlateType,case when Status=1 then 'Request' " _
                & "else 'History' end as MaintType,LocalActivityCode,case when Status=1 " _
                & "then MaintenanceRequestDate else MaintenanceDate end as Date,case " _
                & "when Status=1 then 'N/A' else MaintenanceBy end as [By],case " _
                & "when m.syncInsertError is not null then 'INSERT' " _
                & " when m.syncUpdateError is not null then 'UPDATE' " _
                & " when m.syncDeleteError is not null then 'DELETE' " _
                & "end AS FailedAction,case when m.syncInsertError " _
                & "is not null then m.syncInsertError " _
                & " when m.syncUpdateError is not null" _
                & " then m.syncUpdateError " _
                & " when m.syncDeleteError is not null then " _
                & "m.syncDeleteError " _
                & "end AS ErrorMessage " _
                & "FROM Maintenance m " _
                & "JOIN MaintenanceActivityNumbers ma " _
                & "on m.maintenanceactivitynumberid=ma.maintenanceactivitynumberid " _
                & "LEFT JOIN SignPosts sp on sp.signpostid=m.signpostid " _
                & "LEFT JOIN SignPlates p on p.signplateid=m.signplateid " _
                & "LEFT JOIN SignPosts sp2 on sp2.signpostid=p.signpostid " _
                & "JOIN RoadMaster rm on rm.roadid = sp.roadid or rm.roadid=sp2.roadid " _
                & "LEFT JOIN SignPlateType spt on p.signplatetypeid " _
                & "= spt.signplatetypeid " _
                & "WHERE (m.InsertFlag=1 AND m.syncInsertFinished=0) " _
                & "OR (m.UpdateFlag=1 AND m.syncUpdateFinished=0) " _
                & "OR (m.DeleteFlag=1 AND m.syncDeleteFinished=0)"
                    'Status 1==Request = 2==History 

            End Select

        End With
        ' The adapter opens the connection for Fill if it is closed, and closes it again
        ' afterwards.
        Dim da As New SqlCeDataAdapter(cmd)
        Try
            da.Fill(data)
        Catch ex As Exception
            ' Any failure returns Nothing rather than a partial table, which InitializeGrid treats
            ' as being unable to load.
            data = Nothing
        End Try
        Return data
    End Function

    ''' <summary>
    ''' Runs only after InitializeGrid has bound a table, since the button is disabled otherwise.
    ''' </summary>
    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim dlg As New SaveFileDialog
        With dlg
            .Filter = "XML Files (*.xml) | *.xml"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim dt As DataTable
                dt = CType(DataGridView1.DataSource, DataTable)
                ' The table name becomes the element name for each row, so every failed record is
                ' written as an Errors element.
                dt.TableName = "Errors"
                For Each col As DataColumn In dt.Columns
                    ' Mapping every column to Element writes each field as a child element rather
                    ' than as an attribute.
                    col.ColumnMapping = MappingType.Element
                Next
                dt.WriteXml(.FileName)
                MessageBox.Show("Error details exported successfully.", "Export Finished", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End With
    End Sub

    Private Sub btnTryAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTryAgain.Click
        'tell the parent to try the upload again.
        RaiseEvent TryAgainClicked(sender, e)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Like TryAgainClicked, this leaves closing the panel to the host.
        RaiseEvent ExitClicked(sender, e)
    End Sub
End Class
