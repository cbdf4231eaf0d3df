''' <summary>
''' Runs a staged download of one county's data on background threads while this form shows progress
''' and collects filter choices. Start validates the credentials and binds the district, plate type
''' and plate color lists. Continue then chains the stages in order: lookups, road log, reference
''' points, sign posts, sign plates and maintenance. Each stage is a delegate started with
''' BeginInvoke whose completion callback is EndDownload; that callback returns to the UI thread,
''' rethrows any worker error through EndInvoke and reads currentStage to start the next stage.
''' Every starter sets currentStage before calling BeginDownload, which picks the label from it and
''' sets _threadWorking; closing is refused until EndDownload clears that flag.
''' </summary>
Public Class frmDownload
    ''' <summary>
    ''' Combo box item pairing a county name with the admin id passed to every download call. The
    ''' combo shows the name through ToString because the items are added as objects.
    ''' </summary>
    Public Class County
        Public cty_name As String
        Public admin_id As Int32

        Public Overrides Function ToString() As String
            Return cty_name
        End Function

        Public Sub New(ByVal name As String, ByVal adminID As Int32)
            cty_name = name
            admin_id = adminID
        End Sub
    End Class
    ''' <summary>
    ''' Holds the stage whose worker is running or has just finished. EndDownload branches on it to
    ''' decide the next step, so it must be set before BeginDownload and before the worker starts.
    ''' </summary>
    Private currentStage As Stage = Stage.Validation
    ''' <summary>
    ''' Written on the worker thread by ValidateUser and read by EndDownload only after that worker
    ''' has returned.
    ''' </summary>
    Private _userValid As Boolean = False
    ''' <summary>
    ''' True from BeginDownload until EndDownload runs on the UI thread; FormClosing refuses to
    ''' close the form while it is set.
    ''' </summary>
    Private _threadWorking As Boolean = False

    ''' <summary>
    ''' Listed in the order the stages run, but the actual sequence comes from the Select Case in
    ''' EndDownload, not from this order.
    ''' </summary>
    Private Enum Stage
        Validation
        GetLookup
        GetRoadlog
        GetReferencePoints
        GetSignPost
        GetSignPlate
        GetMaintenance
    End Enum

    Private Sub frmDownload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling keeps the form open, so the EndDownload callback for the running stage still
        ' has its form to report to.
        If _threadWorking Then
            MessageBox.Show("Data download in progress.  Closing this form or the SignRate application before the download is complete may result in a database corruption.  Please wait until the download is complete before closing this form or the application.", "Download in Progress", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        End If
    End Sub

    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim counties As County() = {New County("Adams", 1001), _
                                    New County("Asotin", 1002), _
                                    New County("Benton", 1003), _
                                    New County("Chelan", 1004), _
                                    New County("Clallam", 1005), _
                                    New County("Clark", 1006), _
                                    New County("Columbia", 1007), _
                                    New County("Cowlitz", 1008), _
                                    New County("Douglas", 1009), _
                                    New County("Ferry", 1010), _
                                    New County("Franklin", 1011), _
                                    New County("Garfield", 1012), _
                                    New County("Grant", 1013), _
                                    New County("Grays Harbor", 1014), _
                                    New County("Island", 1015), _
                                    New County("Jefferson", 1016), _
                                    New County("King", 1017), _
                                    New County("Kitsap", 1018), _
                                    New County("Kittitas", 1019), _
                                    New County("Klickitat", 1020), _
                                    New County("Lewis", 1021), _
                                    New County("Lincoln", 1022), _
                                    New County("Mason", 1023), _
                                    New County("Okanogan", 1024), _
                                    New County("Pacific", 1025), _
                                    New County("Pend Oreille", 1026), _
                                    New County("Pierce", 1027), _
                                    New County("San Juan", 1028), _
                                    New County("Skagit", 1029), _
                                    New County("Skamania", 1030), _
                                    New County("Snohomish", 1031), _
                                    New County("Spokane", 1032), _
                                    New County("Stevens", 1033), _
                                    New County("Thurston", 1034), _
                                    New County("Wahkiakum", 1035), _
                                    New County("Walla Walla", 1036), _
                                    New County("Whatcom", 1037), _
                                    New County("Whitman", 1038), _
                                    New County("Yakima", 1039)}
        ' The items are County objects; every stage casts SelectedItem back to County to read
        ' admin_id.
        cboCounty.Items.AddRange(CType(counties, Global.System.Object()))
        cboCounty.ValueMember = "_adminID"
        cboCounty.DisplayMember = "_name"

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' All three inputs must be filled in; if any is blank, the notice is shown and nothing
        ' starts.
        If cboCounty.SelectedIndex <> -1 AndAlso txtPassword.Text.Length > 0 AndAlso txtUserName.Text.Length > 0 Then
            Dim workerDelegate As DownloadDataNoFilter = AddressOf Me.ValidateUser
            Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
            Dim arg As Object = Nothing
            ' Set before BeginDownload so the label shows the validation text and EndDownload
            ' later takes the Validation branch.
            currentStage = Stage.Validation
            BeginDownload()
            ' ValidateUser runs on a thread pool thread, and EndDownload is called when it returns
            ' or throws. The IAsyncResult is not kept here because EndDownload receives it as its
            ' argument.
            Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, completedCallback, arg)
        Else
            MessageBox.Show("A county, user name, and password are required before data can be downloaded from Mobility.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Each delegate matches one stage's parameter list so that stage's worker method can be
    ''' started with BeginInvoke. DownloadDataNoFilter serves validation, lookups, road log and
    ''' reference points.
    ''' </summary>
    Private Delegate Sub DownloadDataNoFilter(ByVal id As Integer, ByVal userid As String, ByVal password As String)
    Private Delegate Sub DownloadPostsDelegate(ByVal id As Integer, ByVal userId As String, ByVal password As String, ByVal DistFilter As String)
    Private Delegate Sub DownloadMaintenanceDelegate(ByVal id As Integer, ByVal userId As String, ByVal password As String, ByVal beginDate As DateTime, ByVal endDate As DateTime)
    Private Delegate Sub DownloadPlatesDelegate(ByVal id As Integer, ByVal userId As String, ByVal password As String, ByVal plateTypeFilter As String, ByVal plateColorFilter As String)
    ''' <summary>
    ''' Lets EndDownload queue itself onto the UI thread with the same IAsyncResult.
    ''' </summary>
    Private Delegate Sub EndDownloadDelegate(ByVal r As System.IAsyncResult)
    ''' <summary>
    ''' Wraps the bar back to 0 after it reaches Maximum, so it loops as an activity indicator
    ''' instead of measuring real progress. BeginDownload starts the timer and EndDownload stops it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If ProgressBar1.Value = ProgressBar1.Maximum Then
            ProgressBar1.Value = 0
        Else
            ProgressBar1.Value += 1
        End If
    End Sub

    ''' <summary>
    ''' The Get methods run on worker threads and only forward to DownloadData, giving each stage a
    ''' method whose signature fits its delegate.
    ''' </summary>
    Private Sub GetLookups(ByVal adminId As Integer, ByVal UserID As String, ByVal Password As String)
        DownloadData.DownloadLookups(adminId, UserID, Password)
    End Sub

    Private Sub GetRoadlog(ByVal AdminId As Integer, ByVal UserID As String, ByVal Password As String)
        DownloadData.DownloadRoadLog(AdminId, UserID, Password)
    End Sub
    Private Sub GetReferencePoints(ByVal AdminId As Integer, ByVal UserID As String, ByVal Password As String)
        DownloadData.DownloadReferencePoints(AdminId, UserID, Password)
    End Sub
    ''' <summary>
    ''' MaintDistFilter is the XML fragment built in EndDownload, or an empty string when no
    ''' district filter applies.
    ''' </summary>
    Private Sub GetSignPosts(ByVal AdminId As Integer, ByVal UserID As String, ByVal Password As String, ByVal MaintDistFilter As String)
        DownloadData.DownloadSignPosts(AdminId, UserID, Password, MaintDistFilter)
    End Sub
    ''' <summary>
    ''' Each filter is an XML fragment built in EndDownload, or empty when that list's All item is
    ''' checked or nothing is checked.
    ''' </summary>
    Private Sub GetSignPlates(ByVal AdminId As Integer, ByVal UserID As String, ByVal Password As String, ByVal PlateTypeFilter As String, ByVal PlateColorFilter As String)
        DownloadData.DownloadSignPlates(AdminId, UserID, Password, PlateTypeFilter, PlateColorFilter)
    End Sub
    ''' <summary>
    ''' BeginDate and EndDate are both DateTime.MinValue when chkAllMaint is checked.
    ''' </summary>
    Private Sub GetMaintenance(ByVal AdminId As Integer, ByVal UserID As String, ByVal Password As String, ByVal BeginDate As DateTime, ByVal EndDate As DateTime)
        DownloadData.DownloadMaintenance(AdminId, UserID, Password, BeginDate, EndDate)
    End Sub

    Private Sub ValidateUser(ByVal AdminId As Integer, ByVal UserId As String, ByVal Password As String)
        ' Runs on the worker thread. The filter options are fetched only when the credentials
        ' pass; otherwise EndDownload reports the invalid login.
        _userValid = DownloadData.ValidateUser(AdminId, UserId, Password)

        If _userValid Then
            Dim filterOptions As DataSet = DownloadData.DownloadFilterOptions(AdminId, UserId, Password)

            If filterOptions IsNot Nothing Then
                ' The lists belong to the UI thread, so they are bound there.
                Me.Invoke(New MethodInvoker(Sub()
                    ' Invoke waits for this block, so ValidateUser returns, and EndDownload runs,
                    ' only after the lists are bound. Going by the columns read here, table 0
                    ' holds districts, table 1 plate types and table 2 plate colors.
                    If filterOptions.Tables(0).Rows.Count > 0 Then
                        Dim row As DataRow
                        ' An extra All row is inserted at index 0. The ItemCheck handlers and the
                        ' filter builders in EndDownload treat a checked index 0 as no filtering.
                        row = filterOptions.Tables(0).NewRow
                        row("MaintenanceDistrict") = "All"
                        filterOptions.Tables(0).Rows.InsertAt(row, 0)

                        With Me.lstMaintDist
                            .DataSource = filterOptions.Tables(0)
                            .ValueMember = "MaintenanceDistrict"
                            .DisplayMember = "MaintenanceDistrict"
                            .SetItemChecked(0, True)
                        End With
                        ' The handler is attached only after SetItemChecked(0, True), so the
                        ' initial check of All does not trigger the exclusivity logic.
                        AddHandler lstMaintDist.ItemCheck, AddressOf lstMaintDist_ItemCheck
                    Else
                        ' With no districts the list is disabled, and with nothing checked
                        ' EndDownload sends an empty district filter.
                        Me.lstMaintDist.Enabled = False
                    End If

                    If filterOptions.Tables(1).Rows.Count > 0 Then
                        Dim row As DataRow
                        row = filterOptions.Tables(1).NewRow
                        ' The All row gets id -1. That id never reaches the filter string, because
                        ' a checked All item suppresses the filter entirely.
                        row("SignPlateTypeID") = -1
                        row("Description") = "All"
                        filterOptions.Tables(1).Rows.InsertAt(row, 0)

                        With Me.lstSignType
                            .DataSource = filterOptions.Tables(1)
                            .ValueMember = "SignPlateTypeID"
                            .DisplayMember = "Description"
                            .SetItemChecked(0, True)
                        End With
                        AddHandler lstSignType.ItemCheck, AddressOf lstSignType_ItemCheck
                    Else
                        Me.lstSignType.Enabled = False
                    End If

                    If filterOptions.Tables(2).Rows.Count > 0 Then
                        Dim row As DataRow
                        row = filterOptions.Tables(2).NewRow
                        row("SignColorTypeID") = -1
                        row("Description") = "All"
                        filterOptions.Tables(2).Rows.InsertAt(row, 0)

                        With Me.lstSignColor
                            .DataSource = filterOptions.Tables(2)
                            .ValueMember = "SignColorTypeID"
                            .DisplayMember = "Description"
                            .SetItemChecked(0, True)
                        End With
                        AddHandler lstSignColor.ItemCheck, AddressOf lstSignColor_ItemCheck
                    Else
                        Me.lstSignColor.Enabled = False
                    End If

                End Sub))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Must run on the UI thread with currentStage already set to the stage being started.
    ''' </summary>
    Private Sub BeginDownload()
        Select Case currentStage
            Case Stage.Validation
                Me.lblStage.Text = "Validating login credentials..."
            Case Stage.GetLookup
                Me.lblStage.Text = "Downloading look up table data..."
            Case Stage.GetMaintenance
                Me.lblStage.Text = "Downloading maintenance table data..."
            Case Stage.GetReferencePoints
                Me.lblStage.Text = "Downloading reference point table data..."
            Case Stage.GetRoadlog
                Me.lblStage.Text = "Downloading road log table data..."
            Case Stage.GetSignPlate
                Me.lblStage.Text = "Downloading sign plate table data..."
            Case Stage.GetSignPost
                Me.lblStage.Text = "Downloading sign post table data..."
            Case Else
                Me.pnlFinished.Dock = DockStyle.Fill
                Me.pnlFinished.Visible = True
        End Select
        Me.ProgressBar1.Value = 0
        Me.pnlProgress.Dock = DockStyle.Fill
        ' The progress panel fills the form and the bar is centered. For a 400-pixel-wide form and
        ' a 200-pixel bar, Left = 200 - 100 = 100. The label is then aligned to the bar's left
        ' edge, one pixel above it.
        Me.ProgressBar1.Left = CInt((Me.Width / 2) - (ProgressBar1.Width / 2))
        Me.ProgressBar1.Top = CInt((Me.Height / 2) - (ProgressBar1.Height / 2))
        Me.lblStage.Left = Me.ProgressBar1.Left
        lblStage.Top = CInt(Me.ProgressBar1.Top - lblStage.Height - 1)
        Me.pnlProgress.Visible = True
        ' Set here, before the caller starts the worker, so any close attempt during the stage is
        ' refused.
        Me._threadWorking = True
        Timer1.Start()
    End Sub
    Private Sub EndDownload(ByVal r As System.IAsyncResult)
        ' The AsyncCallback runs on the worker thread. BeginInvoke re-enters this method on the UI
        ' thread with the same IAsyncResult, so all control access below happens on the UI thread.
        If Me.InvokeRequired Then
            Me.BeginInvoke(New EndDownloadDelegate(AddressOf EndDownload), New Object() {r})
        Else
            ' The panels are hidden, the flag cleared and the timer stopped before EndInvoke, so
            ' the form is usable again even when the stage failed.
            Me.pnlProgress.Visible = False
            Me.pnlFilter.Visible = False
            Me.pnlFinished.Visible = False
            Me._threadWorking = False
            Timer1.Stop()
            ' A stage that threw ends the download here with its error, before any next stage.
            Try
                ' Calling EndInvoke on the delegate that was started completes the call and
                ' rethrows any exception raised in the worker.
                CType(r, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate.EndInvoke(r)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Download Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            Select Case currentStage
                Case Stage.Validation
                    ' Shows the filter panel and stores the county's admin id; the user then
                    ' presses Continue to start the lookup stage.
                    If _userValid Then
                        Me.pnlFilter.Dock = DockStyle.Fill
                        Me.pnlFilter.Visible = True
                        Dim dt As New DataTable("_ApplicationProperties")
                        dt.Columns.Add("AdminUnitLicenseID")
                        Dim dr As DataRow = dt.NewRow
                        ' The combo is read again here on the UI thread; it still holds the county
                        ' chosen at Start.
                        dr("AdminUnitLicenseID") = CType(cboCounty.SelectedItem, County).admin_id
                        dt.Rows.Add(dr)
                        ' Clear the Application Properties table
                        DownloadData.ClearSQLTable("_ApplicationProperties")
                        ' Insert the new properties into the table
                        DownloadData.InsertIntoSQLTable(dt)
                    Else
                        MessageBox.Show("The credentials provided were invalid.  Please verify the correct county is selected and that your user name and password is correct.", "Invalid Login", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Case Stage.GetLookup
                    Dim workerDelegate As DownloadDataNoFilter = AddressOf Me.GetRoadlog
                    Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
                    Dim arg As Object = Nothing
                    ' Each branch sets currentStage to the stage it starts, so the next
                    ' EndDownload call advances exactly one step.
                    currentStage = Stage.GetRoadlog
                    BeginDownload()
                    Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, completedCallback, arg)
                Case Stage.GetMaintenance
                    ' Maintenance is the last stage in the chain, so its completion shows the
                    ' finished panel and starts nothing further.
                    Me.pnlFinished.Dock = DockStyle.Fill
                    Me.pnlFinished.Visible = True
                Case Stage.GetReferencePoints

                    ' The district filter stays empty when nothing is checked or when All at index
                    ' 0 is checked; in both cases the sign posts are not filtered.
                    Dim MaintDistFilter As String = ""
                    If Me.lstMaintDist.CheckedItems.Count <> 0 AndAlso Not Me.lstMaintDist.GetItemChecked(0) Then
                        MaintDistFilter = "<MaintDists>"
                        For Each item As DataRowView In Me.lstMaintDist.CheckedItems
                            ' For checked districts 3 and 5, the loop builds
                            ' <MaintDists><MaintDist id='3'/><MaintDist id='5'/></MaintDists>.
                            MaintDistFilter += String.Format("<MaintDist id='{0}'/>", item("MaintenanceDistrict").ToString)
                        Next
                        MaintDistFilter += "</MaintDists>"
                    End If

                    Dim workerDelegate As DownloadPostsDelegate = AddressOf Me.GetSignPosts
                    Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
                    Dim arg As Object = Nothing
                    currentStage = Stage.GetSignPost
                    BeginDownload()
                    Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, MaintDistFilter, completedCallback, arg)
                Case Stage.GetRoadlog
                    Dim workerDelegate As DownloadDataNoFilter = AddressOf Me.GetReferencePoints
                    Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
                    Dim arg As Object = Nothing
                    currentStage = Stage.GetReferencePoints
                    BeginDownload()
                    Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, completedCallback, arg)
                Case Stage.GetSignPlate
                    Dim workerDelegate As DownloadMaintenanceDelegate = AddressOf Me.GetMaintenance
                    Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
                    Dim arg As Object = Nothing
                    currentStage = Stage.GetMaintenance
                    BeginDownload()
                    ' MinValue for both dates is sent when chkAllMaint is checked; the date
                    ' pickers are read only when it is not checked.
                    Dim BeginDate As DateTime = DateTime.MinValue
                    Dim endDate As DateTime = DateTime.MinValue
                    If Not chkAllMaint.Checked Then
                        BeginDate = dtpBegin.Value
                        endDate = dtpEnd.Value
                    End If
                    Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, BeginDate, endDate, completedCallback, arg)

                Case Stage.GetSignPost

                    Dim PlateTypeFilter As String = ""
                    ' Built the same way as the district filter: checked type ids 2 and 7 give
                    ' <PlateTypes><PlateType id='2'/><PlateType id='7'/></PlateTypes>, while All
                    ' or no check gives an empty string.
                    If Me.lstSignType.CheckedItems.Count <> 0 AndAlso Not Me.lstSignType.GetItemChecked(0) Then
                        PlateTypeFilter = "<PlateTypes>"
                        For Each item As DataRowView In Me.lstSignType.CheckedItems
                            PlateTypeFilter += String.Format("<PlateType id='{0}'/>", item("SignPlateTypeID").ToString)
                        Next
                        PlateTypeFilter += "</PlateTypes>"
                    End If

                    Dim PlateColorFilter As String = ""
                    ' Color filter follows the same rule, using SignColorTypeID values as the ids.
                    If Me.lstSignColor.CheckedItems.Count <> 0 AndAlso Not Me.lstSignColor.GetItemChecked(0) Then
                        PlateColorFilter = "<PlateColors>"
                        For Each item As DataRowView In Me.lstSignColor.CheckedItems
                            PlateColorFilter += String.Format("<PlateColor id='{0}'/>", item("SignColorTypeID").ToString)
                        Next
                        PlateColorFilter += "</PlateColors>"
                    End If


                    Dim workerDelegate As DownloadPlatesDelegate = AddressOf Me.GetSignPlates
                    Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
                    Dim arg As Object = Nothing
                    currentStage = Stage.GetSignPlate
                    BeginDownload()
                    Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, PlateTypeFilter, PlateColorFilter, completedCallback, arg)
                Case Else
                    Me.pnlFinished.Dock = DockStyle.Fill
                    Me.pnlFinished.Visible = True
            End Select
        End If
    End Sub

    Private Sub lstSignType_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        RemoveHandler lstSignType.ItemCheck, AddressOf lstSignType_ItemCheck
        ' e.NewValue is the state the item is about to take. Checking All clears every other item,
        ' and any other change, including unchecking All, leaves All unchecked. The handler is
        ' detached first because SetItemChecked raises ItemCheck again.
        If e.Index = 0 AndAlso e.NewValue <> System.Windows.Forms.CheckState.Unchecked Then
            For i As Int32 = 1 To lstSignType.Items.Count - 1
                lstSignType.SetItemChecked(i, False)
            Next
        Else
            lstSignType.SetItemChecked(0, False)
        End If
        AddHandler lstSignType.ItemCheck, AddressOf lstSignType_ItemCheck
    End Sub

    ''' <summary>
    ''' Same exclusivity rule as lstSignType_ItemCheck, applied to the maintenance district list.
    ''' </summary>
    Private Sub lstMaintDist_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        RemoveHandler lstMaintDist.ItemCheck, AddressOf lstMaintDist_ItemCheck
        If e.Index = 0 AndAlso e.NewValue <> System.Windows.Forms.CheckState.Unchecked Then
            For i As Int32 = 1 To lstMaintDist.Items.Count - 1
                lstMaintDist.SetItemChecked(i, False)
            Next
        Else
            lstMaintDist.SetItemChecked(0, False)
        End If
        AddHandler lstMaintDist.ItemCheck, AddressOf lstMaintDist_ItemCheck
    End Sub

    Private Sub lstSignColor_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        RemoveHandler lstSignColor.ItemCheck, AddressOf lstSignColor_ItemCheck
        If e.Index = 0 AndAlso e.NewValue <> System.Windows.Forms.CheckState.Unchecked Then
            For i As Int32 = 1 To lstSignColor.Items.Count - 1
                lstSignColor.SetItemChecked(i, False)
            Next
        Else
            lstSignColor.SetItemChecked(0, False)
        End If
        AddHandler lstSignColor.ItemCheck, AddressOf lstSignColor_ItemCheck
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' Starts the data stages after the filter panel has been shown; EndDownload then chains
        ' the rest through to maintenance.
        Dim workerDelegate As DownloadDataNoFilter = AddressOf Me.GetLookups
        Dim completedCallback As New AsyncCallback(AddressOf Me.EndDownload)
        Dim arg As Object = Nothing
        currentStage = Stage.GetLookup
        BeginDownload()
        Dim result As IAsyncResult = workerDelegate.BeginInvoke(CType(cboCounty.SelectedItem, County).admin_id, txtUserName.Text, txtPassword.Text, completedCallback, arg)
    End Sub

    ''' <summary>
    ''' Button1, btnClose and Button2 all just close the form, and FormClosing still blocks them
    ''' while a stage is running.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub chkAllMaint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllMaint.CheckedChanged
        ' The date pickers are disabled when all maintenance is wanted, which matches EndDownload
        ' sending MinValue dates in that case.
        Me.dtpEnd.Enabled = Not chkAllMaint.Checked
        Me.dtpBegin.Enabled = Not chkAllMaint.Checked

    End Sub
End Class
