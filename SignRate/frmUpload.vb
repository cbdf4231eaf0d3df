' Runs a staged upload of locally stored sign data, then clears the local tables after a backup is
' saved. btnStart_Click sets the Validate stage and starts UploadSignPosts on a worker thread
' through an asynchronous delegate. When that run ends, EndUpload moves ShowUploadResults onto the
' UI thread, which either shows a failure view or advances currentCategory and starts the next
' worker run. While a stage runs, the RecordsProcessed handler stores counts that Timer1 polls
' into the progress bar. After the last stage succeeds, btnComplete_Click saves pending changes as
' XML, empties the local tables and sets the flag exposed by CompletedUpload.
#Region " Imports "
Imports SignRateClassLib.SignRateData
Imports SignRateControlLib
#End Region

Public Class frmUpload

#Region " Declarations "
    ''' <summary>
    ''' Stages run in the order declared here: Validate, UploadImportNumber, Post, Plate,
    ''' Maintenance. ShowUploadResults moves to the next one only after the current stage reports
    ''' success.
    ''' </summary>
    Private Enum Category
        Validate
        UploadImportNumber
        Post
        Plate
        Maintenance


    End Enum
    ''' <summary>
    ''' Shared between threads. The UI thread sets it before each BeginInvoke, and UploadSignPosts
    ''' reads it on the worker thread to choose which upload call to make.
    ''' </summary>
    Private currentCategory As Category

    ''' <summary>
    ''' The same field the code later writes as AdminID, since Visual Basic names are
    ''' case-insensitive. Set once in the constructor and passed to every stage.
    ''' </summary>
    Private adminID As Int32 = 0
    ''' <summary>
    ''' Becomes True only in btnComplete_Click, after the XML backup was written and every local
    ''' table was emptied. A caller can read CompletedUpload after the form closes.
    ''' </summary>
    Private _completed As Boolean = False
    
    Public ReadOnly Property CompletedUpload() As Boolean
        Get
            Return _completed
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Written by the worker thread in UploadSignPosts and read on the UI thread in
    ''' ShowUploadResults. That read happens only after EndUpload runs, so the stage has finished by
    ''' then.
    ''' </summary>
    Private uploadSuccess As Boolean

    Public Sub New(ByVal AdminUnitLicenseID As Int32)
        MyBase.New()
        InitializeComponent()
        Me.adminID = AdminUnitLicenseID
    End Sub

    ''' <summary>
    ''' Matches the signature of UploadSignPosts, so its BeginInvoke can run a stage on a
    ''' thread-pool thread.
    ''' </summary>
    Private Delegate Sub UploadDelegate(ByVal id As Int32, ByVal userid As String, ByVal password As String)
    Private Delegate Sub EndUploadDelegate(ByVal r As System.IAsyncResult)
    ''' <summary>
    ''' Lets EndUpload, which runs on the worker thread, queue ShowUploadResults onto the form's UI
    ''' thread through Control.BeginInvoke.
    ''' </summary>
    Private Delegate Sub ShowUploadResultsDelegate()



    ''' <summary>
    ''' Progress counts for the current stage. The RecordsProcessed handler writes them, and
    ''' Timer1_Tick reads them. BeginUpload resets both to 0 at the start of each stage.
    ''' </summary>
    Private processed As Int32 = 0
    Private total As Int32 = 0
    Private Sub frmUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Subscribes to the upload object's progress event so each stage's counts reach the
        ' timer-driven progress display.
        AddHandler UploadData.RecordsProcessed, AddressOf UploadData_RecordsProcessed

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        'return handles to the UploadSignPosts and ShowUploadResults methods for later use.
        If txtPassword.Text.Length > 0 AndAlso txtUserName.Text.Length > 0 Then
            Dim dlgt As New UploadDelegate(AddressOf UploadSignPosts)
            Dim dlgt2 As New AsyncCallback(AddressOf EndUpload)
            Dim o As Object = Nothing

            ' Validate must be set before the worker starts, because UploadSignPosts branches on
            ' this value.
            currentCategory = Category.Validate
            BeginUpload()

            ' Returns at once, so the form stays responsive. EndUpload is called as the
            ' AsyncCallback when UploadSignPosts returns.
            Dim ar As IAsyncResult = dlgt.BeginInvoke(AdminID, txtUserName.Text, txtPassword.Text, dlgt2, o)

        Else
            MessageBox.Show("A user name and password are required before data can be uploaded into Mobility.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Polls the counts on the UI thread, so the worker never touches controls directly. For
    ''' example, processed 50 and total 200 give a bar at 50 and "50 of 200 records uploaded."
    ''' Processed 210 and total 200 clamp the bar to 200 and show "Finalizing...".
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ProgressBar1.Maximum = total
        ' Value cannot exceed Maximum, so a processed count above total is clamped to total.
        If processed <= total Then
            ProgressBar1.Value = processed

        Else
            ProgressBar1.Value = total

        End If


        ' The total <> 0 test keeps a stage that has not reported yet (0 of 0) from showing
        ' "Finalizing...".
        If processed >= total AndAlso total <> 0 Then
            lblProcessed.Text = "Finalizing..."
        Else
            lblProcessed.Text = String.Format("{0} of {1} records uploaded.", processed, total)
        End If


    End Sub


    ''' <summary>
    ''' Runs on the worker thread and makes one UploadData call chosen by currentCategory. Its
    ''' Boolean result is left in uploadSuccess for ShowUploadResults.
    ''' </summary>
    Private Sub UploadSignPosts(ByVal AdminId As Int32, ByVal UserID As String, ByVal Password As String)
        ' Cleared first so a stage whose call does not return True is treated as a failure.
        uploadSuccess = False

        Select Case currentCategory
            Case Category.Validate
                uploadSuccess = UploadData.ValidateUser(AdminId, UserID, Password)
            Case Category.UploadImportNumber
                uploadSuccess = UploadData.UploadImportNumber(AdminId, UserID, Password)
            Case Category.Post
                uploadSuccess = UploadData.UploadSignPosts(AdminId, UserID, Password)
            Case Category.Plate
                uploadSuccess = UploadData.UploadSignPlates(AdminId, UserID, Password)

            Case Category.Maintenance
                uploadSuccess = UploadData.UploadMaintenance(AdminId, UserID, Password)

        End Select

    End Sub

    ''' <summary>
    ''' Called on the UI thread before each stage starts.
    ''' </summary>
    Private Sub BeginUpload()
        '===============================================
        'show the progress bar MODAL. and start the timer
        '===============================================
        ProgressBar1.Value = 0
        ' Each stage counts its own records.
        processed = 0
        total = 0
        ' The panel fills the form, and the label and bar are centred in it. For example, with a
        ' form 400 wide and a bar 200 wide, the bar's Left is (400/2) - (200/2) = 100. The label
        ' sits above the bar with a 4-pixel gap.
        pnlProgress.Dock = DockStyle.Fill
        lblProcessed.Left = CInt((Me.Width / 2) - (lblProcessed.Width / 2))
        lblProcessed.Top = CInt((Me.Height / 2) - (ProgressBar1.Height / 2) - (lblProcessed.Height + 4))
        ProgressBar1.Left = CInt((Me.Width / 2) - (ProgressBar1.Width / 2))
        ProgressBar1.Top = CInt((Me.Height / 2) - (ProgressBar1.Height / 2))
        pnlProgress.Visible = True
        pnlProgress.BringToFront()
        Timer1.Start()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread that finished the stage, so InvokeRequired is normally True here
    ''' and the results are queued onto the UI thread.
    ''' </summary>
    Private Sub EndUpload(ByVal r As IAsyncResult)

        If InvokeRequired Then
            Me.BeginInvoke(New ShowUploadResultsDelegate(AddressOf ShowUploadResults))
            Exit Sub
        Else
            ShowUploadResults()
        End If

    End Sub

    ''' <summary>
    ''' State machine for the stages. Each success sets the next category, resets progress and
    ''' starts another asynchronous run with the same credentials. A success in Maintenance shows
    ''' pnlComplete instead.
    ''' </summary>
    Private Sub ShowUploadResults()
        '======================================================
        'do stuff here based on if upload was either success or failure


        'hide the progress bar
        '======================================================
        pnlProgress.Visible = False
        ' Stops polling until BeginUpload restarts the timer for the next stage or a retry.
        Timer1.Stop()


        Select Case currentCategory
            Case Category.Validate
                ' A failed Validate shows the invalid-password label and goes no further.
                If Not uploadSuccess Then
                    pnlProgress.Visible = False
                    lblInvalidPassword.Visible = True
                Else
                    Dim dlgt As New UploadDelegate(AddressOf UploadSignPosts)
                    Dim dlgt2 As New AsyncCallback(AddressOf EndUpload)
                    Dim o As Object = Nothing

                    currentCategory = Category.UploadImportNumber
                    BeginUpload()

                    Dim ar As IAsyncResult = dlgt.BeginInvoke(AdminID, txtUserName.Text, txtPassword.Text, dlgt2, o)
                End If


            Case Category.UploadImportNumber
                If Not uploadSuccess Then
                    pnlProgress.Visible = False
                    lblInvalidPassword.Visible = False
                Else
                    Dim dlgt As New UploadDelegate(AddressOf UploadSignPosts)
                    Dim dlgt2 As New AsyncCallback(AddressOf EndUpload)
                    Dim o As Object = Nothing

                    currentCategory = Category.Post
                    BeginUpload()

                    Dim ar As IAsyncResult = dlgt.BeginInvoke(AdminID, txtUserName.Text, txtPassword.Text, dlgt2, o)
                End If

            Case Category.Post
                If Not uploadSuccess Then

                    ' A failed Post, Plate or Maintenance stage adds a new UploadFailedPanel for
                    ' that category. Its TryAgain button reruns the same stage, and its Exit
                    ' button closes the form.
                    fpnlFailedDetails = New UploadFailedPanel(SignRateControlLib.UploadFailedPanel.UploadCategory.Post)
                    Me.Controls.Add(fpnlFailedDetails)
                    AddHandler fpnlFailedDetails.TryAgainClicked, AddressOf btnTryAgain_Click
                    AddHandler fpnlFailedDetails.ExitClicked, AddressOf btnClose_Click

                    fpnlFailedDetails.BringToFront()
                    fpnlFailedDetails.Dock = DockStyle.Fill
                    fpnlFailedDetails.Visible = True

                Else
                    Dim dlgt As New UploadDelegate(AddressOf UploadSignPosts)
                    Dim dlgt2 As New AsyncCallback(AddressOf EndUpload)
                    Dim o As Object = Nothing

                    currentCategory = Category.Plate
                    BeginUpload()

                    Dim ar As IAsyncResult = dlgt.BeginInvoke(AdminID, txtUserName.Text, txtPassword.Text, dlgt2, o)
                End If
            Case Category.Plate

                If Not uploadSuccess Then

                    fpnlFailedDetails = New UploadFailedPanel(SignRateControlLib.UploadFailedPanel.UploadCategory.Plate)
                    Me.Controls.Add(fpnlFailedDetails)
                    AddHandler fpnlFailedDetails.TryAgainClicked, AddressOf btnTryAgain_Click
                    AddHandler fpnlFailedDetails.ExitClicked, AddressOf btnClose_Click

                    fpnlFailedDetails.BringToFront()
                    fpnlFailedDetails.Dock = DockStyle.Fill
                    fpnlFailedDetails.Visible = True

                Else

                    Dim dlgt As New UploadDelegate(AddressOf UploadSignPosts)
                    Dim dlgt2 As New AsyncCallback(AddressOf EndUpload)
                    Dim o As Object = Nothing

                    currentCategory = Category.Maintenance
                    BeginUpload()

                    Dim ar As IAsyncResult = dlgt.BeginInvoke(AdminID, txtUserName.Text, txtPassword.Text, dlgt2, o)
                End If

            Case Category.Maintenance
                If Not uploadSuccess Then
                    fpnlFailedDetails = New UploadFailedPanel(SignRateControlLib.UploadFailedPanel.UploadCategory.Maintenance)
                    AddHandler fpnlFailedDetails.TryAgainClicked, AddressOf btnTryAgain_Click
                    AddHandler fpnlFailedDetails.ExitClicked, AddressOf btnClose_Click
                    Me.Controls.Add(fpnlFailedDetails)
                    fpnlFailedDetails.BringToFront()
                    fpnlFailedDetails.Dock = DockStyle.Fill
                    fpnlFailedDetails.Visible = True
                Else

                    pnlProgress.Visible = False
                    fpnlFailedDetails.Visible = False
                    '===================================
                    'we made it through all datatypes,
                    'now show the complete panel
                    '===================================
                    pnlComplete.Dock = DockStyle.Fill
                    pnlComplete.Visible = True
                    pnlComplete.BringToFront()
                End If


        End Select




    End Sub

    Private Sub LoadResults()


    End Sub

    ''' <summary>
    ''' Raised by the upload code, possibly off the UI thread. It only stores the numbers, and
    ''' Timer1_Tick moves them into controls.
    ''' </summary>
    Private Sub UploadData_RecordsProcessed(ByVal _processed As Integer, ByVal _total As Integer)
        '=======================================================
        'triggered by the upload object.  used to fill progress bar
        '=======================================================
        processed = _processed
        total = _total

    End Sub


    Private Sub dgErrors_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)


        If e.ColumnIndex = 0 Then


        End If


    End Sub

    ''' <summary>
    ''' Leaves currentCategory unchanged, so the stage that just failed is run again and later
    ''' stages follow as usual.
    ''' </summary>
    Private Sub btnTryAgain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlgt As New UploadDelegate(AddressOf UploadSignPosts)
        Dim dlgt2 As New AsyncCallback(AddressOf EndUpload)
        Dim o As Object = Nothing

        BeginUpload()

        Dim ar As IAsyncResult = dlgt.BeginInvoke(AdminID, txtUserName.Text, txtPassword.Text, dlgt2, o)
    End Sub

    ''' <summary>
    ''' Hides the progress and failure views and shows the completion panel.
    ''' </summary>
    Private Sub btnResultsNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        pnlProgress.Visible = False
        fpnlFailedDetails.Visible = False
        'hide the results in complete
        pnlComplete.Dock = DockStyle.Fill
        pnlComplete.Visible = True

    End Sub

    ''' <summary>
    ''' The local data is cleared only after a backup has been written. Cancelling the save dialog,
    ''' or a failure writing the XML, leaves every table untouched.
    ''' </summary>
    Private Sub btnComplete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComplete.Click

        '=========================================================================
        'Show dialog asking the user if they want to save a backup of their info
        'just before clearing all local tables.
        '=========================================================================


        Dim ds As DataSet = UploadData.GetAllChanges()
        Dim backupPath As String
        Dim sfd As New SaveFileDialog
        sfd.Filter = "*.xml | *.XML"
        ' Any failure sets this to False, which skips the remaining steps and keeps the form open.
        Dim proceed As Boolean = True
        Dim dr As DialogResult = sfd.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            '===================================================================================
            backupPath = sfd.FileName

            Try

                ' The DataSet from GetAllChanges is written to the file the user chose.
                ds.WriteXml(backupPath)
            Catch ex As Exception
                proceed = False
                MessageBox.Show("Error writing XML backup file." + ControlChars.NewLine + _
                                ControlChars.NewLine + ex.Message, "Error Writing Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

            If proceed = True Then
                '====================================================
                'now delete all local tables
                Dim deleteTables() As String = {"_applicationProperties", _
                                                "activitynumbers_inventorytype", _
                                                "jurisdictiontype", "localbarscodes", _
                                                "maintenance", "maintenanceactivitynumbers", _
                                                "maintenanceactivityreasontype", "maintenancerequestby", _
                                                "platematerialtype", "referencepointnode", "requestbytype", _
                                                "roadlog", "roadmaster", "roadreferencepointnode", _
                                                "sheetingmaterialtype", "signcolortype", "signlocation", _
                                                "signplates", "signplatetype", "signposts", "signposttreatmenttype", _
                                                 "signposttype", "signsizetype", "statebarscodes"}

                ' One command is reused for every table. Its connection is opened and closed
                ' around each delete.
                Dim deleteCommand As New SqlServerCe.SqlCeCommand
                With deleteCommand
                    .Connection = SignRateSQLConnection
                    .CommandType = CommandType.Text
                End With
                For i As Int32 = 0 To deleteTables.Length - 1
                    ' After the first failed delete, the later tables are skipped. Tables already
                    ' emptied earlier in the loop stay empty.
                    If proceed Then

                        Try
                            ' Each table name comes from the fixed array above and is placed into
                            ' the SQL text.
                            deleteCommand.CommandText = String.Format("delete from {0}", deleteTables(i))
                            deleteCommand.Connection.Open()
                            deleteCommand.ExecuteNonQuery()
                        Catch ex As Exception
                            MessageBox.Show(String.Format("Error deleting from {0}", deleteTables(i)))
                            proceed = False
                        Finally
                            ' Runs whether or not the delete succeeded, so the connection is
                            ' closed before the next table is tried.
                            deleteCommand.Connection.Close()
                        End Try
                    End If

                Next


            End If

            ' Reached with proceed still True only when the XML backup and all deletes succeeded.
            If proceed Then
                MessageBox.Show("Upload process complete!  Use the 'Download' option in the sync menu to begin collecting additional sign data.", "Complete", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                '===============================================
                'flag that this upload is completed.
                _completed = True
                Me.Close()


            End If


        Else
            MessageBox.Show("Cannot complete the upload process without saving a backup of current sign changes.", "Create Backup", MessageBoxButtons.OK, MessageBoxIcon.Warning)


        End If



    End Sub

    ''' <summary>
    ''' Closes without marking the upload completed, so CompletedUpload stays False.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'exit, like the user clicked CANCEL for the 'wizard'
        Me.Close()
    End Sub

    ''' <summary>
    ''' Wired to the failure panel's ExitClicked event in ShowUploadResults.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'exit, the user clicked 'X' like the results of the upload wizard
        Me.Close()

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()

    End Sub


End Class
