' Shows a filtered maintenance-history table as an editable grid, and validates and flags rows as
' the user edits them. SetDataBinding must run first: it stores the inventory, wraps its
' Maintenance table in a DataView that shows only Status 3 rows with no delete flag, and builds
' the column styles. While the grid has focus, table RowChanged and RowDeleted handlers validate
' rows, stamp insert, update and delete flags, drop blank new rows and raise RowsChanged. Each
' handler detaches itself while it edits the row, so its own writes do not call it again. Dropping
' a dragged DataRow raises ChangeStatusRequest, clicking the optional clone column raises
' CloneActivityRequest, and Option Compare Text makes string comparisons here, including the
' Select Case on the parent table name, case-insensitive.
Option Compare Text

Imports SignRate.MaintenanceData
Imports System.Data.SqlServerCe
Imports SignRateClassLib
Imports SignRateControlLib

Public Class DataGridMaintenanceActivity

    ''' <summary>
    ''' Supplies the DataSet that holds the Maintenance, lookup and parent tables. It is Nothing
    ''' until SetDataBinding runs, so DataTable and ApplyStyle depend on that call coming first.
    ''' </summary>
    Private _maintenanceInventory As IMaintenanceInventory
    ''' <summary>
    ''' Reset to False at the start of each RowChanged pass, so it reflects only the row handled
    ''' last, not every row in the grid.
    ''' </summary>
    Private _hasMoreErrors As Boolean
    ''' <summary>
    ''' Filtered view over the Maintenance table that serves as the grid's DataSource; MouseDown
    ''' maps clicked row indexes through it.
    ''' </summary>
    Private _dataView As DataView

    ' Delegates
    Public Delegate Sub RowsChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Raised from DragDrop with the bound inventory and the dropped row, and the subscriber makes
    ''' the status change.
    ''' </summary>
    Public Delegate Sub ChangeStatusRequestEventHandler(ByVal sender As Object, ByVal MaintenanceInventory As IMaintenanceInventory, ByVal CurrentRow As DataRow)
    ''' <summary>
    ''' Raised from MouseDown when the clone column is clicked on a row that has already been saved.
    ''' </summary>
    Public Delegate Sub CloneActivityRequestEventHandler(ByVal currentRow As DataRow)
    ' Events
    Public Event RowsChanged As RowsChangedEventHandler
    Public Event ChangeStatusRequest As ChangeStatusRequestEventHandler
    Public Event CloneActivityRequest As CloneActivityRequestEventHandler

    Public ReadOnly Property DataTable() As DataTable
        Get
            ' Nothing until SetDataBinding has been called.
            If _maintenanceInventory Is Nothing Then Return Nothing
            Return _maintenanceInventory.DataSet.Tables("Maintenance")
        End Get
    End Property

    ''' <summary>
    ''' Read only property that indicates if there are rows within the data grid
    ''' that have validation errors.
    ''' </summary>
    Public ReadOnly Property HasMoreErrors() As Boolean
        Get
            Return _hasMoreErrors
        End Get
    End Property

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' BeginInit and SuspendLayout batch the property changes below, so layout runs once at
        ' ResumeLayout.
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()

        Me.CaptionText = "Maintenance History"
        Me.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Size = New System.Drawing.Size(584, 216)
        ' Required for the DragEnter and DragDrop handlers to receive drops at all.
        Me.AllowDrop = True

        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private Sub DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter
        ' Only data offered under the DataRow type name is accepted; any other drag keeps the
        ' default no-drop effect.
        If e.Data.GetDataPresent("System.Data.DataRow") Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop
        Try
            ' With autoConvert False, GetData returns the object only in that exact format. If the
            ' cast fails, the exception is logged and then rethrown to the drop caller.
            Dim rowBeingDragged As DataRow = CType(e.Data.GetData("System.Data.DataRow", False), DataRow)
            RaiseEvent ChangeStatusRequest(Me, _maintenanceInventory, rowBeingDragged)
        Catch exception As Exception
            SignRateData.LogException(New MobilityException(exception.Message, exception, "DataGridMaintenanceActivity.vb", "DragDrop(sender as object,e as System.Windows.Forms.DragEventArgs", "Error doing drag and drop."))
            Throw exception
        End Try
    End Sub

    Private Sub ApplyStyle(ByVal EnableCloneButton As Boolean)
        ' Cleared first so that a repeated SetDataBinding call replaces the table style instead of
        ' adding a second one.
        Me.TableStyles.Clear()

        Dim gridTableStyle As New DataGridTableStyle()
        ' Matches the name of the bound table, so the grid applies these column styles to it.
        gridTableStyle.MappingName = "Maintenance"

        Dim columnStyle As DataGridTextBoxColumn
        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "MaintenanceDate"
        columnStyle.HeaderText = "Maint Date"
        columnStyle.Width = 75
        columnStyle.NullText = ""
        gridTableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "MaintenanceTime"
        columnStyle.HeaderText = "Time"
        columnStyle.Width = 60
        columnStyle.NullText = ""
        ' "t" is the short time pattern, so the column shows hours and minutes only.
        columnStyle.Format = "t"
        gridTableStyle.GridColumnStyles.Add(columnStyle)

        ' Combo column that displays LocalActivityCode from the lookup table while the row stores
        ' MaintenanceActivityNumberID.
        Dim maintenanceActivityNumberColumnStyle As New DataGridForeignKeyComboBoxColumn(_maintenanceInventory.DataSet.Tables("MaintenanceActivityNumberCode"), "LocalActivityCode", "MaintenanceActivityNumberID")
        maintenanceActivityNumberColumnStyle.MappingName = "MaintenanceActivityNumberID"
        maintenanceActivityNumberColumnStyle.HeaderText = "Maintenance Code"
        maintenanceActivityNumberColumnStyle.Width = 280
        maintenanceActivityNumberColumnStyle.NullText = ""
        gridTableStyle.GridColumnStyles.Add(maintenanceActivityNumberColumnStyle)

        ' Same pattern for the reason lookup: it displays Description and stores
        ' MaintenanceActivityReasonTypeID.
        Dim maintenanceActivityReasonColumnStyle As New DataGridForeignKeyComboBoxColumn(_maintenanceInventory.DataSet.Tables("MaintenanceActivityReasonCode"), "Description", "MaintenanceActivityReasonTypeID")
        maintenanceActivityReasonColumnStyle.MappingName = "MaintenanceActivityReasonTypeID"
        maintenanceActivityReasonColumnStyle.HeaderText = "Reason"
        maintenanceActivityReasonColumnStyle.Width = 125
        maintenanceActivityReasonColumnStyle.NullText = ""
        gridTableStyle.GridColumnStyles.Add(maintenanceActivityReasonColumnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "MaintenanceBy"
        columnStyle.HeaderText = "Maint By"
        columnStyle.Width = 60
        columnStyle.NullText = ""
        gridTableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "WorkOrder"
        columnStyle.HeaderText = "Work Order"
        columnStyle.Width = 75
        columnStyle.NullText = ""
        gridTableStyle.GridColumnStyles.Add(columnStyle)

        columnStyle = New DataGridTextBoxColumn()
        columnStyle.MappingName = "ActivityComment"
        columnStyle.HeaderText = "Comment"
        columnStyle.Width = 295
        columnStyle.NullText = ""
        gridTableStyle.GridColumnStyles.Add(columnStyle)

        ' When added, this is the eighth column, index 7, which is the index MouseDown tests.
        ' Without it the grid has seven columns, indexes 0 to 6, so clone clicks cannot match.
        If EnableCloneButton Then
            Dim CloneColumnStyle As New DataGridUnboundColumn("<clone>", Drawing.Color.Blue, False)
            CloneColumnStyle.MappingName = "MaintenanceID"
            CloneColumnStyle.Width = 105
            gridTableStyle.GridColumnStyles.Add(CloneColumnStyle)
        End If

        Me.TableStyles.Add(gridTableStyle)
    End Sub

    ' Returns True if the row has an error
    Private Function IsValidRow(ByVal row As DataRow) As Boolean
        ' Both checks always run, so each column's error text is set or cleared even when the
        ' first check has already failed.
        Dim FlaggedAsBad As Boolean = False

        ' Make sure that an activity code is specified
        If row.Item("MaintenanceActivityNumberID") Is DBNull.Value Then
            row.SetColumnError("MaintenanceActivityNumberID", "Must specify an activity code")
            FlaggedAsBad = True
        Else
            ' An empty string clears an earlier column error once the value has been filled in.
            row.SetColumnError("MaintenanceActivityNumberID", "")
        End If
        ' Make sure that a date is present in the maintenance activity row
        If row.Item("MaintenanceDate") Is DBNull.Value Then
            row.SetColumnError("MaintenanceDate", "Must specify a date")
            FlaggedAsBad = True
        Else
            row.SetColumnError("MaintenanceDate", "")
        End If

        Return FlaggedAsBad
    End Function

    ''' <summary>
    ''' Wired to RowDeleted, so the row is already marked deleted when this runs. Rejecting restores
    ''' it and DeleteFlag -1 marks it, so a delete becomes a flag kept in the table, which the view
    ''' filter is meant to hide.
    ''' </summary>
    Private Sub Activities_RowDeleting(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)

        ' Remove event handlers temporarily, don't want to trigger any events during
        ' a reject operation
        RemoveHandler DataTable.RowChanged, AddressOf Activities_RowChanged

        ' Get the Object that's currently being handled
        Dim currentRow As DataRow = e.Row
        currentRow.ClearErrors() ' Don't need to check for validation errors if the row is being deleted

        ' A new, unsaved row becomes Detached on delete and has nothing to restore, so it stays
        ' removed. For example, deleting a loaded row brings it back flagged, while deleting a
        ' just-added row removes it outright.
        If currentRow.RowState <> DataRowState.Detached Then
            ' RejectChanges also drops any unsaved edits, so the restored row holds its last
            ' accepted values before the flag is written.
            currentRow.RejectChanges()
            ' This write leaves the row Modified. RowChanged is detached here, so the row gets no
            ' validation and no UpdateFlag.
            currentRow("DeleteFlag") = -1
        End If

        ' Reapply the event handlers 
        AddHandler DataTable.RowChanged, AddressOf Activities_RowChanged

    End Sub


    ''' <summary>
    ''' Runs after each committed row change while the grid has focus. Both table handlers come off
    ''' first, because the flag and error writes below change the row again and would otherwise call
    ''' this method recursively.
    ''' </summary>
    Private Sub Activities_RowChanged(ByVal sender As Object, ByVal e As DataRowChangeEventArgs)

        ' Remove event handler temporarily, don't want to trigger any events during
        ' a reject operation
        RemoveHandler DataTable.RowChanged, AddressOf Activities_RowChanged
        RemoveHandler DataTable.RowDeleted, AddressOf Activities_RowDeleting

        ' Get the Object that's currently being handled
        Dim row As DataRow = e.Row

        _hasMoreErrors = False

        ' Check if a row is added or removed. Only a new row left blank is dropped; a saved row
        ' that is cleared stays and is checked below.

        If row.RowState = DataRowState.Added And row.Item("MaintenanceTime") Is DBNull.Value And row.Item("MaintenanceDate") Is DBNull.Value And row.Item("MaintenanceActivityNumberID") Is DBNull.Value And row.Item("MaintenanceActivityReasonTypeID") Is DBNull.Value And row.Item("MaintenanceBy") Is DBNull.Value Then
            ' WorkOrder and ActivityComment are not in the test, so a new row with only those
            ' filled in is still discarded. Delete turns an Added row Detached, and AcceptChanges
            ' leaves no pending change behind.
            row.ClearErrors()
            row.Delete()
            row.AcceptChanges()

            ' Reactivate event handler
            AddHandler DataTable.RowChanged, AddressOf Activities_RowChanged
            AddHandler DataTable.RowDeleted, AddressOf Activities_RowDeleting

            ' Returns before RowsChanged is raised, so discarding a blank row raises no event.
            Exit Sub
        Else
            ' Rows in any other state, such as Unchanged, skip validation but still raise
            ' RowsChanged.
            Select Case row.RowState
                Case DataRowState.Added
                    ' Manage troubleshooter flags
                    row.Item("DeleteFlag") = 0
                    row.Item("UpdateFlag") = 0
                    ' Writing to an Added row keeps it Added, so these flags travel with a row
                    ' that is still pending insertion.
                    row.Item("InsertFlag") = -1
                    row.Item("Status") = StatusType.History

                    ' Special code that takes care of the Parent ID
                    Select Case _maintenanceInventory.Maintenance.ParentInventoryTableName
                        ' Matched case-insensitively under Option Compare Text. The parent key
                        ' always comes from row 0 of the parent table; any other table name leaves
                        ' both parent ID columns untouched.
                        Case InventoryType.SignPlates.ToString
                            row.Item("SignPlateID") = _maintenanceInventory.DataSet.Tables("SignPlates").Rows(0).Item("SignPlateID")
                        Case InventoryType.SignPosts.ToString
                            row.Item("SignPostID") = _maintenanceInventory.DataSet.Tables("SignPosts").Rows(0).Item("SignPostID")
                    End Select

                    ' Make sure that an activity code is specified
                    If row.Item("MaintenanceActivityNumberID") Is DBNull.Value Then
                        row.SetColumnError("MaintenanceActivityNumberID", "Must specify an activity code")
                        _hasMoreErrors = True
                    Else
                        row.SetColumnError("MaintenanceActivityNumberID", "")
                    End If

                    If row.Item("MaintenanceDate") Is DBNull.Value Then
                        row.SetColumnError("MaintenanceDate", "Must specify a date")
                        _hasMoreErrors = True
                    Else
                        Dim ActivityDate As Date = CDate(row.Item("MaintenanceDate"))
                        ' The bounds are inclusive: 1960 and 2060 pass, while 1959 or 2061 sets
                        ' the error.
                        If ActivityDate.Year < 1960 OrElse ActivityDate.Year > 2060 Then
                            row.SetColumnError("MaintenanceDate", "The maintenance date year must be between 1960 and 2060.")
                            _hasMoreErrors = True
                        Else
                            row.SetColumnError("MaintenanceDate", "")
                        End If
                    End If

                Case DataRowState.Modified
                    ' Manage troubleshooter flags
                    row.Item("UpdateFlag") = -1

                    ' Make sure that an activity code is specified
                    If row.Item("MaintenanceActivityNumberID") Is DBNull.Value Then
                        row.SetColumnError("MaintenanceActivityNumberID", "Must specify an activity code")
                        _hasMoreErrors = True
                    Else
                        row.SetColumnError("MaintenanceActivityNumberID", "")
                    End If

                    If row.Item("MaintenanceDate") Is DBNull.Value Then
                        row.SetColumnError("MaintenanceDate", "Must specify a date")
                        _hasMoreErrors = True
                    Else
                        Dim ActivityDate As Date = CDate(row.Item("MaintenanceDate"))
                        If ActivityDate.Year < 1960 OrElse ActivityDate.Year > 2060 Then
                            row.SetColumnError("MaintenanceDate", "The maintenance date year must be between 1960 and 2060.")
                            _hasMoreErrors = True
                        Else
                            row.SetColumnError("MaintenanceDate", "")
                        End If
                    End If

            End Select

            ' Reactivate event handler
            AddHandler DataTable.RowChanged, AddressOf Activities_RowChanged
            AddHandler DataTable.RowDeleted, AddressOf Activities_RowDeleting

            ' Raised with no sender or arguments after the handlers are reattached, so edits a
            ' subscriber makes are validated again.
            RaiseEvent RowsChanged(Nothing, Nothing)
        End If
    End Sub

    Private Overloads Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
        ' Private with the base signature, so outside code working with this class binds through
        ' the inventory overload below.
        MyBase.SetDataBinding(dataSource, dataMember)
    End Sub

    Public Overloads Sub SetDataBinding(ByVal maintenanceInventory As IMaintenanceInventory, Optional ByVal IsReadOnly As Boolean = False)
        ' Stored first because ApplyStyle reads the lookup tables from it. The view filter then
        ' hides rows that Activities_RowDeleting flagged.
        _maintenanceInventory = maintenanceInventory

        ' Initialize the dataview object.
        _dataView = New DataView(maintenanceInventory.DataSet.Tables("Maintenance"))

        ' Initialize the data view object in order to exclude displaying the in-queue
        ' rows from the data grid.
        _dataView.RowFilter = "Status = 3 AND (DeleteFlag=false or DeleteFlag is Null)"

        ' Now assign data view object to the data grid as a data source.
        MyBase.DataSource = _dataView

        ' GetType Is compares exact runtime types, so a subclass of SignpostData or SignplateData
        ' gets no clone column; a read-only binding omits it as well.
        If (_maintenanceInventory.GetType Is GetType(SignpostData) OrElse _
            _maintenanceInventory.GetType Is GetType(SignplateData)) AndAlso _
            IsReadOnly = False Then
            ApplyStyle(True)
        Else
            ApplyStyle(False)
        End If
    End Sub

    Private Sub DataGridMaintenanceActivity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        ' The table handlers are attached only while the grid has focus and detached on Leave.
        ' DataTable is Nothing until SetDataBinding has run.
        If Not Me.DataTable Is Nothing Then
            ' Reactivate event handlers, once: Mono raises Enter again each time the cell editor
            ' takes focus, so they are taken off first.
            RemoveHandler Me.DataTable.RowChanged, AddressOf Activities_RowChanged
            RemoveHandler Me.DataTable.RowDeleted, AddressOf Activities_RowDeleting
            ' Removing a handler that is not attached does nothing, so this remove-then-add pair
            ' always leaves exactly one subscription of each.
            AddHandler Me.DataTable.RowChanged, AddressOf Activities_RowChanged
            AddHandler Me.DataTable.RowDeleted, AddressOf Activities_RowDeleting
        End If
    End Sub

    ''' <summary>
    ''' Once focus moves away, table changes made by other code are no longer validated or flagged
    ''' by this grid.
    ''' </summary>
    Private Sub DataGridMaintenanceActivity_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        If Not Me.DataTable Is Nothing Then
            ' Remove event handlers
            RemoveHandler Me.DataTable.RowChanged, AddressOf Activities_RowChanged
            RemoveHandler Me.DataTable.RowDeleted, AddressOf Activities_RowDeleting
        End If
    End Sub

    Private Sub MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        Dim hti As HitTestInfo = Me.HitTest(e.X, e.Y)
        ' Column 7 is the clone column from ApplyStyle. HitTest gives row -1 outside the cells,
        ' and the Count bound excludes the empty new-row line; for example, with 4 visible rows
        ' only indexes 0 to 3 pass.
        If hti.Column = 7 AndAlso hti.Row <> -1 _
            AndAlso hti.Row < DirectCast(MyBase.DataSource, DataView).Count _
            AndAlso DirectCast(MyBase.DataSource, DataView).Item(hti.Row).Row IsNot Nothing Then

            Dim temp As DataRow = DirectCast(MyBase.DataSource, DataView).Item(hti.Row).Row
            ' An Added row has no stored record yet, so the user is asked to save first; Detached
            ' rows are ignored.
            If temp.RowState = DataRowState.Added Then
                MessageBox.Show("Please save maintenance changes before attempting " & vbCrLf & "to clone this record to other sign objects.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf temp.RowState <> DataRowState.Detached Then
                RaiseEvent CloneActivityRequest(temp)
            End If
        End If
    End Sub
End Class
