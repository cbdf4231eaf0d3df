' Shows the open maintenance requests of one inventory item in a DataGrid and keeps each row's
' insert, update and delete flag columns in step with the user's edits. SetDataBinding must be
' called first: it stores the inventory, binds a DataView that keeps only Status 1 rows not
' flagged as deleted, and builds the column styles. Enter attaches the table's RowChanged and
' RowDeleted handlers and Leave detaches them. Each handler detaches itself while it writes to the
' row, so its own writes do not call it again. A click on the first column asks the listener to
' move the row to history through ChangeStatusRequest, and a click on any other cell starts a drag
' of that row.
Option Compare Text
Option Strict Off
Imports SignRateControlLib
Imports SignRateClassLib


Public Class DataGridMaintenanceRequest
    ''' <summary>
    ''' Source of the DataSet and the parent inventory name. It is Nothing until SetDataBinding
    ''' runs, and DataTable returns Nothing until then.
    ''' </summary>
    Private _maintenanceInventory As IMaintenanceInventory
    ''' <summary>
    ''' Reset to False at the start of every RowChanged pass and set from IsValidRow, so it only
    ''' describes the row processed last.
    ''' </summary>
    Private _hasMoreErrors As Boolean
    Private _dataView As DataView
    Public Event RowsChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised only from MouseDown, for a saved row that has a maintenance code. The listener
    ''' receives the inventory and the DataRow itself.
    ''' </summary>
    Public Event ChangeStatusRequest(ByVal sender As Object, ByVal MaintenanceInventory As IMaintenanceInventory, ByVal CurrentRow As System.Data.DataRow)


    ''' <summary>
    ''' Reads through the stored inventory on every access, so rebinding to another inventory
    ''' changes which table the handlers attach to.
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            If _maintenanceInventory Is Nothing Then Return Nothing
            Return _maintenanceInventory.DataSet.Tables("Maintenance")
        End Get
    End Property

    Public ReadOnly Property HasMoreErrors() As Boolean
        Get
            Return _hasMoreErrors
        End Get
    End Property

    ''' <summary>
    ''' The caption, position and size are set between BeginInit/EndInit and
    ''' SuspendLayout/ResumeLayout(False), so they are applied together without an immediate layout
    ''' pass.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()

        Me.CaptionText = "Maintenance Requests"
        Me.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Size = New System.Drawing.Size(584, 120)

        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Private Sub MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim info As System.Windows.Forms.DataGrid.HitTestInfo = Me.HitTest(e.X, e.Y)

        ' Column 0 is the "<Move to History>" column, because ApplyStyle adds it first. A header
        ' click gives Row -1, and in a view of 3 rows only Row 0 to 2 pass the range check.
        If (info.Column = 0) And (info.Row > -1) And (info.Row < DirectCast(DataSource, DataView).Count) AndAlso CType(Me.DataSource, DataView).Item(info.Row).Row IsNot Nothing Then
            Dim row As DataRow = CType(Me.DataSource, DataView).Item(info.Row).Row
            ' A row still in the Added state has no saved record yet, so the move is refused until
            ' changes are saved.
            If (row.RowState = DataRowState.Added) Then
                MessageBox.Show("Please save maintenance changes before attempting " & vbCrLf & _
                                "to move this record to maintenance history.", _
                                "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf row.RowState = DataRowState.Detached Then
                Exit Sub
            Else
                If (row.Item("MaintenanceActivityNumberID") Is DBNull.Value) Then
                    MessageBox.Show("This record cannot be moved to activity without a maintenance code.", _
                                    "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ' Both handlers are taken off while the listener runs, so any values it sets
                    ' or any delete it makes on the row is not flag-stamped or turned into a soft
                    ' delete.
                    RemoveHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
                    RemoveHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting

                    RaiseEvent ChangeStatusRequest(Me, _maintenanceInventory, row)

                    AddHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
                    AddHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting

                End If
            End If
        ElseIf info.Row > -1 And DataTable.Rows.Count > 0 And info.Row < DirectCast(DataSource, DataView).Count And info.Column > -1 Then
            ' Any other valid cell starts a Move drag that carries the DataRow object. DoDragDrop
            ' returns only when the drop ends.
            Dim r As DataRow = CType(Me.DataSource, DataView).Item(info.Row).Row
            Dim effect As System.Windows.Forms.DragDropEffects
            effect = Me.DoDragDrop(r, DragDropEffects.Move)
        End If
    End Sub


    ''' <summary>
    ''' Existing styles are cleared so a second SetDataBinding does not add a duplicate style.
    ''' MappingName "Maintenance" matches the bound view's table. The column widths sum to 1010,
    ''' wider than the 584 set in the constructor.
    ''' </summary>
    Private Sub ApplyStyle()
        Me.TableStyles.Clear()
        Dim tableStyle As New DataGridTableStyle()
        tableStyle.MappingName = "Maintenance"

        ' This must stay the first column, because MouseDown treats column 0 as the
        ' move-to-history button.
        Dim Column As New DataGridUnboundColumn("<Move to History>", Color.Blue, False)
        Column.MappingName = "MaintenanceID"
        Column.Width = 105
        tableStyle.GridColumnStyles.Add(Column)

        Dim Column2 As New DataGridTextBoxColumn
        Column2.MappingName = "MaintenanceRequestDate"
        Column2.HeaderText = "Request Date"
        Column2.Width = 75
        Column2.NullText = ""
        tableStyle.GridColumnStyles.Add(Column2)

        ' The combo column reads its choices from the MaintenanceActivityNumberCode table of the
        ' same DataSet, so that table must already be loaded when binding.
        Dim Column5 As New DataGridForeignKeyComboBoxColumn(_maintenanceInventory.DataSet.Tables("MaintenanceActivityNumberCode"), "LocalActivityCode", "MaintenanceActivityNumberID")
        Column5.MappingName = "MaintenanceActivityNumberID"
        Column5.HeaderText = "Maintenance Code"
        Column5.Width = 280
        Column5.NullText = ""
        tableStyle.GridColumnStyles.Add(Column5)

        Dim Column6 As New DataGridForeignKeyComboBoxColumn(_maintenanceInventory.DataSet.Tables("MaintenanceRequestBy"), "RequestBy", "MaintenanceRequestByID")
        Column6.MappingName = "MaintenanceRequestByID"
        Column6.HeaderText = "Requested By"
        Column6.Width = 180
        Column6.NullText = ""
        tableStyle.GridColumnStyles.Add(Column6)

        Dim Column7 As New DataGridTextBoxColumn
        Column7.MappingName = "WorkOrder"
        Column7.HeaderText = "Work Order"
        Column7.Width = 75
        Column7.NullText = ""
        tableStyle.GridColumnStyles.Add(Column7)

        Dim Column4 As New DataGridTextBoxColumn
        Column4.MappingName = "RequestComment"
        Column4.HeaderText = "Comment"
        Column4.NullText = ""
        Column4.Width = 295
        tableStyle.GridColumnStyles.Add(Column4)

        Me.TableStyles.Add(tableStyle)
    End Sub


    ''' <summary>
    ''' Returns True when a check fails, not when the row is valid. Both checks always run and each
    ''' one sets or clears its own column error, so old messages disappear once fixed. A year of
    ''' 1959 or 2061 is flagged, and 1960 to 2060 passes.
    ''' </summary>
    Private Function IsValidRow(ByVal row As DataRow) As Boolean
        Dim result As Boolean = False
        If row.Item("MaintenanceRequestDate") Is DBNull.Value Then
            row.SetColumnError("MaintenanceRequestDate", "Must specify a Request Date")
            result = True
        Else
            Dim maintDate As Date = CType(row.Item("MaintenanceRequestDate"), Date)
            If maintDate.Year < 1960 OrElse maintDate.Year > 2060 Then
                row.SetColumnError("MaintenanceRequestDate", "The maintenance request date year must be between 1960 and 2060.")
                result = True
            Else
                row.SetColumnError("MaintenanceRequestDate", "")
            End If
        End If
        If row.Item("MaintenanceActivityNumberID") Is DBNull.Value Then
            result = True
            row.SetColumnError("MaintenanceActivityNumberID", "Must specify a Maintenance Activity Number")
        Else
            row.SetColumnError("MaintenanceActivityNumberID", "")
        End If
        Return result
    End Function

    ''' <summary>
    ''' Attached to RowDeleted. RejectChanges restores a deleted saved row, and DeleteFlag then
    ''' hides it through the view filter while it stays in the table. RejectChanges and the
    ''' assignment both raise RowChanged, which is why that handler is detached here.
    ''' </summary>
    Private Sub Requests_RowDeleting(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        ' Temporarily disable the RowChanged event since we are setting values on the row
        RemoveHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged

        Dim row As DataRow

        row = e.Row
        ' Errors are cleared first so markers set by IsValidRow do not stay on the hidden row.
        row.ClearErrors()
        ' A row deleted while still Added is already Detached, so there is nothing to restore or
        ' flag.
        If row.RowState <> DataRowState.Detached Then
            row.RejectChanges()
            row("DeleteFlag") = -1
        End If

        ' Re-enable the RowChanged event
        AddHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
    End Sub

    ''' <summary>
    ''' Both handlers are detached because this code writes columns and can call Delete, which would
    ''' otherwise run both handlers again.
    ''' </summary>
    Private Sub Requests_RowChanged(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        ' Temporarily disable the RowChanged event since we are setting values on the row
        RemoveHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
        RemoveHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting

        Dim row As DataRow
        Dim action As DataRowAction
        row = e.Row
        action = e.Action
        _hasMoreErrors = False

        ' A new row with no date, comment or code counts as blank. Delete then AcceptChanges
        ' removes it from the table entirely. RowDeleted is detached so the soft delete does not
        ' bring it back. A saved row that is cleared stays and is checked below.
        If row.RowState = DataRowState.Added And row.Item("MaintenanceRequestDate") Is DBNull.Value And row.Item("RequestComment") Is DBNull.Value And row.Item("MaintenanceActivityNumberID") Is DBNull.Value Then
            row.ClearErrors()
            row.Delete()
            row.AcceptChanges()

            ' Re-enable the RowChanged event
            AddHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
            AddHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting

            Exit Sub
        End If
        ' Only Add and Change are stamped. Other actions, such as Commit or Rollback, fall through
        ' to reattach and still raise RowsChanged.
        Select Case action
            Case DataRowAction.Add
                ' A new row starts as an insert with the delete and update flags cleared.
                row("DeleteFlag") = 0
                row("UpdateFlag") = 0
                row("InsertFlag") = -1
                row("Status") = MaintenanceData.StatusType.Request
                ' The parent key is copied from the first row of SignPlates or SignPosts, matched
                ' by the enum name as text. Any other parent name leaves both keys unset.
                Select Case _maintenanceInventory.Maintenance.ParentInventoryTableName
                    Case MaintenanceData.InventoryType.SignPlates.ToString
                        row("SignPlateID") = _maintenanceInventory.DataSet.Tables("SignPlates").Rows(0).Item("SignPlateID")
                    Case MaintenanceData.InventoryType.SignPosts.ToString
                        row("SignPostID") = _maintenanceInventory.DataSet.Tables("SignPosts").Rows(0).Item("SignPostID")
                End Select

                _hasMoreErrors = IsValidRow(row)

            Case DataRowAction.Change
                ' InsertFlag is left alone, so a new row edited again before saving carries both
                ' InsertFlag and UpdateFlag as -1.
                row("UpdateFlag") = -1
                _hasMoreErrors = IsValidRow(row)
        End Select

        ' Re-enable the RowChanged event
        AddHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
        AddHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting

        ' Raised after the handlers are back on, with Nothing for sender and args.
        RaiseEvent RowsChanged(Nothing, Nothing)
    End Sub


    Private Overloads Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
        MyBase.SetDataBinding(dataSource, dataMember)
    End Sub


    ''' <summary>
    ''' The DataSource is set before ApplyStyle, and ApplyStyle reads lookup tables from this
    ''' inventory. A Status 1 row with DeleteFlag NULL is shown, while a Status 1 row flagged as
    ''' deleted, or a row with any other Status, is hidden.
    ''' </summary>
    Public Overloads Sub SetDataBinding(ByVal maintenanceInventory As IMaintenanceInventory)
        Me._maintenanceInventory = maintenanceInventory
        _dataView = New DataView(maintenanceInventory.DataSet.Tables("Maintenance"))
        _dataView.RowFilter = "Status = 1 AND (DeleteFlag = FALSE or DeleteFlag is NULL)"
        Me.DataSource = _dataView
        ApplyStyle()

    End Sub

    Private Sub DataGridMaintenanceRequest_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        'DO NOT register the row changed event if there is nothing for it to do!
        If DataTable IsNot Nothing Then
            ' Mono raises Enter again each time the cell editor takes focus, so the handlers are
            ' taken off first and stay attached once.
            RemoveHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
            RemoveHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting
            AddHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
            AddHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting
        End If
    End Sub

    ''' <summary>
    ''' The handlers are detached so edits made to the table while the grid lacks focus are not
    ''' stamped or soft-deleted here.
    ''' </summary>
    Private Sub DataGridMaintenanceRequest_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If DataTable IsNot Nothing Then
            RemoveHandler DataTable.RowChanged, AddressOf Me.Requests_RowChanged
            RemoveHandler DataTable.RowDeleted, AddressOf Me.Requests_RowDeleting
        End If
    End Sub

End Class
