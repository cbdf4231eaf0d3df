' Loads, tracks and saves maintenance records for one kind of sign inventory (posts or plates)
' held in a DataSet the caller owns. The constructor fixes the inventory kind and builds one SQL
' CE adapter. That adapter has select, insert, update and flag-only delete commands, all on the
' shared SignRateData connection. Fill must run first: it keeps the DataSet, loads the Maintenance
' rows for one parent key plus three lookup tables, links Maintenance to the parent table by a
' relation, and seeds the auto-increment key. Save then renumbers new keys through RedoKeys,
' raises date events for History rows, marks which columns changed and sends the rows to the
' database one at a time.
Option Compare Text

Imports System.Data.SqlServerCe
Imports SignRateClassLib

Public Class MaintenanceData
    ''' <summary>
    ''' One adapter per instance; InitMaintenanceAdapter gives it all four commands once, and later
    ''' Fill calls only change the select command's parameter values.
    ''' </summary>
    Private _maintenanceAdapter As New SqlCeDataAdapter
    ''' <summary>
    ''' Set by Fill and then used by Clear, Save and RedoKeys, so those need Fill to have run first;
    ''' the same DataSet also holds the parent inventory table.
    ''' </summary>
    Private _dataSet As DataSet
    ''' <summary>
    ''' Fixed for the life of the instance; its enum name doubles as the parent table name and picks
    ''' which key parameter Fill binds.
    ''' </summary>
    Private _parentInventoryType As InventoryType

#Region "Constructor"
    Public Sub New(ByVal inventory As InventoryType)
        Try
            _parentInventoryType = inventory
            ' Commands are only built here; no query runs until Fill.
            InitMaintenanceAdapter()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Raised by Save for History rows whose activity code has InspectionFlag set; the first
    ''' argument is the LocalActivityCode text from the lookup, which its query builds as code, ' -
    ''' ', description, not the numeric ID.
    ''' </summary>
    Public Event InspectionDateChange(ByVal MaintenanceActivityNumber As String, ByVal NewInspectionDate As DateTime)
    ''' <summary>
    ''' Raised instead of InspectionDateChange when the matching code has InstallFlag set and
    ''' InspectionFlag is not set; both events pass the row's MaintenanceDate.
    ''' </summary>
    Public Event DateInstalledChange(ByVal MaintenanceActivityNumber As String, ByVal NewDateInstalled As DateTime)
    ''' <summary>
    ''' The member names are used verbatim as the parent DataTable name and inside RelationshipName,
    ''' so renaming a member means renaming that table too.
    ''' </summary>
    Public Enum InventoryType
        SignPosts
        SignPlates
    End Enum

    ''' <summary>
    ''' Values match the Status column: Request (1) switches the select's sort to the request date,
    ''' and History (3) is the only status for which Save raises the date events.
    ''' </summary>
    Public Enum StatusType
        Request = 1
        WorkOrder = 2
        History = 3
    End Enum

#End Region

#Region "private methods"

    Public ReadOnly Property RelationshipName() As String
        Get
            ' Example: SignPlates gives fkSignPlatesInventoryMaintenance; Fill checks for this
            ' name so the relation is added once per DataSet.
            Return "fk" & _parentInventoryType.ToString & "InventoryMaintenance"
        End Get
    End Property

    Public ReadOnly Property ParentInventoryTableName() As String
        Get
            ' Fill looks up the parent table by this same enum text.
            Return _parentInventoryType.ToString
        End Get
    End Property

    Private Sub InitMaintenanceAdapter()
        Try
            Dim selCmd As New SqlCeCommand
            Dim updCmd As New SqlCeCommand
            Dim insCmd As New SqlCeCommand
            Dim delCmd As New SqlCeCommand

            With selCmd
                ' Only one of the two parameters is non-null at a time, so the WHERE matches on
                ' that key alone; with both null no rows come back. Rows sort newest first, by
                ' MaintenanceRequestDate for requests (Status 1) and by MaintenanceDate for every
                ' other status.
                .CommandText = "SELECT Maintenance.MaintenanceID, Maintenance.MaintenanceActivityNumberID, Maintenance.MaintenanceActivityReasonTypeID, Maintenance.maintenanceRequestDate, Maintenance.MaintenanceRequestByID, Maintenance.MaintenanceDate, Maintenance.MaintenanceTime, Maintenance.MaintenanceBy, " & _
                                "Maintenance.WorkOrder, Maintenance.RequestComment, Maintenance.ActivityComment, Maintenance.Status, Maintenance.SignPlateID, Maintenance.SignPostID, Maintenance.DeleteFlag, Maintenance.InsertFlag, Maintenance.UpdateFlag, Maintenance.UpdateMaintenanceActivityNumberID, Maintenance.UpdateMaintenanceActivityReasonTypeID, Maintenance.UpdateMaintenanceRequestDate, Maintenance.UpdateMaintenanceRequestByID, Maintenance.UpdateMaintenanceDate, Maintenance.UpdateMaintenanceTime, Maintenance.UpdateWorkOrder, Maintenance.UpdateRequestComment, Maintenance.UpdateActivityComment, " & _
                                "Maintenance.UpdateStatus, Maintenance.UpdateMaintenanceBy " & _
                                "FROM Maintenance " & _
                                "WHERE (Maintenance.SignPlateID=@SignPlateID AND @SignPlateID Is Not Null) OR (Maintenance.SignPostID=@SignPostID AND @SignPostID Is Not Null) ORDER BY case when Status=1 then MaintenanceRequestDate else MaintenanceDate end desc"
                .CommandType = CommandType.Text
                ' All four commands share this connection; a data adapter opens a closed
                ' connection for Fill or Update and closes it again afterwards.
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With selCmd.Parameters
                ' Both start as DBNull; Fill sets only the one for this inventory kind, so the
                ' other stays null and drops out of the WHERE.
                .Add("@SignPostID", SqlDbType.Int, 4, "SignPostID").Value = DBNull.Value
                .Add("@SignPlateID", SqlDbType.Int, 4, "SignPlateID").Value = DBNull.Value
            End With

            _maintenanceAdapter.SelectCommand = selCmd

            With updCmd
                ' Every data column is written back along with the Update* bit columns that Save
                ' sets through SetColumnHasChanged; an update leaves SignPostID, SignPlateID and
                ' InsertFlag as they are.
                .CommandText = "UPDATE Maintenance " & _
                                "SET MaintenanceID = @MaintenanceID, Maintenance.MaintenanceActivityNumberID = @MaintenanceActivityNumberID, Maintenance.MaintenanceActivityReasonTypeID = @MaintenanceActivityReasonTypeID, Maintenance.MaintenanceRequestDate = @MaintenanceRequestDate, " & _
                                "Maintenance.MaintenanceRequestByID = @MaintenanceRequestByID, Maintenance.MaintenanceDate = @MaintenanceDate, Maintenance.MaintenanceTime = @MaintenanceTime, Maintenance.MaintenanceBy = @MaintenanceBy, Maintenance.WorkOrder = @WorkOrder, Maintenance.RequestComment = @RequestComment, " & _
                                "Maintenance.ActivityComment = @ActivityComment, Maintenance.Status = @Status, Maintenance.DeleteFlag = @DeleteFlag, Maintenance.UpdateFlag = @UpdateFlag, Maintenance.UpdateMaintenanceActivityNumberID = @UpdateMaintenanceActivityNumberID, Maintenance.UpdateMaintenanceActivityReasonTypeID = @UpdateMaintenanceActivityReasonTypeID, " & _
                                "Maintenance.UpdateMaintenanceRequestDate = @UpdateMaintenanceRequestDate, Maintenance.UpdateMaintenanceRequestByID = @UpdateMaintenanceRequestByID, Maintenance.UpdateMaintenanceDate = @UpdateMaintenanceDate, Maintenance.UpdateMaintenanceTime = @UpdateMaintenanceTime, Maintenance.UpdateMaintenanceBy = @UpdateMaintenanceBy, Maintenance.UpdateWorkOrder = @UpdateWorkOrder, " & _
                                "Maintenance.UpdateRequestComment = @UpdateRequestComment, Maintenance.UpdateActivityComment = @UpdateActivityComment, Maintenance.UpdateStatus = @UpdateStatus " & _
                                "WHERE MaintenanceID=@MaintenanceID"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With updCmd.Parameters
                .Add("@MaintenanceID", SqlDbType.BigInt, 8, "MaintenanceID")
                .Add("@MaintenanceActivityNumberID", SqlDbType.Int, 4, "MaintenanceActivityNumberID")
                .Add("@MaintenanceActivityReasonTypeID", SqlDbType.Int, 4, "MaintenanceActivityReasonTypeID")
                .Add("@MaintenanceRequestDate", SqlDbType.DateTime, 8, "MaintenanceRequestDate")
                .Add("@MaintenanceRequestByID", SqlDbType.Int, 4, "MaintenanceRequestByID")
                .Add("@MaintenanceDate", SqlDbType.DateTime, 8, "MaintenanceDate")
                .Add("@MaintenanceTime", SqlDbType.DateTime, 8, "MaintenanceTime")
                ' These sizes (75, 30, 200) match the insert parameters; keep both lists in step
                ' if a column's length changes.
                .Add("@MaintenanceBy", SqlDbType.NVarChar, 75, "MaintenanceBy")
                .Add("@WorkOrder", SqlDbType.NVarChar, 30, "WorkOrder")
                .Add("@RequestComment", SqlDbType.NVarChar, 200, "RequestComment")
                .Add("@ActivityComment", SqlDbType.NVarChar, 200, "ActivityComment")
                .Add("@Status", SqlDbType.TinyInt, 1, "Status")
                .Add("@DeleteFlag", SqlDbType.Bit, 1, "DeleteFlag")
                .Add("@UpdateFlag", SqlDbType.Bit, 1, "UpdateFlag")
                ' These read the row's Update* columns, which SetColumnHasChanged sets to True for
                ' each changed data column just before the row is sent.
                .Add("@UpdateMaintenanceActivityNumberID", SqlDbType.Bit, 1, "UpdateMaintenanceActivityNumberID")
                .Add("@UpdateMaintenanceActivityReasonTypeID", SqlDbType.Bit, 1, "UpdateMaintenanceActivityReasonTypeID")
                .Add("@UpdateMaintenanceRequestDate", SqlDbType.Bit, 1, "UpdateMaintenanceRequestDate")
                .Add("@UpdateMaintenanceRequestByID", SqlDbType.Bit, 1, "UpdateMaintenanceRequestByID")
                .Add("@UpdateMaintenanceDate", SqlDbType.Bit, 1, "UpdateMaintenanceDate")
                .Add("@UpdateMaintenanceTime", SqlDbType.Bit, 1, "UpdateMaintenanceTime")
                .Add("@UpdateMaintenanceBy", SqlDbType.Bit, 1, "UpdateMaintenanceBy")
                .Add("@UpdateWorkOrder", SqlDbType.Bit, 1, "UpdateWorkOrder")
                .Add("@UpdateRequestComment", SqlDbType.Bit, 1, "UpdateRequestComment")
                .Add("@UpdateActivityComment", SqlDbType.Bit, 1, "UpdateActivityComment")
                .Add("@UpdateStatus", SqlDbType.Bit, 1, "UpdateStatus")

            End With
            _maintenanceAdapter.UpdateCommand = updCmd

            With insCmd
                ' InsertFlag is written as the constant -1 rather than from a row column, and the
                ' Update* flag columns are not part of the insert.
                .CommandText = "INSERT INTO Maintenance (MaintenanceID, MaintenanceActivityNumberID, MaintenanceActivityReasonTypeID, MaintenanceRequestDate, MaintenanceRequestByID, MaintenanceDate, MaintenanceTime, MaintenanceBy, WorkOrder, RequestComment, ActivityComment, Status, SignPostID, SignPlateID, InsertFlag) " & _
                               "VALUES(@MaintenanceID, @MaintenanceActivityNumberID, @MaintenanceActivityReasonTypeID, @MaintenanceRequestDate, @MaintenanceRequestByID, @MaintenanceDate, @MaintenanceTime, @MaintenanceBy, @WorkOrder, @RequestComment, @ActivityComment, @Status, @SignPostID, @SignPlateID, -1)"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                ' Both lets output parameters and the first returned row of the insert be written
                ' back into the DataRow.
                .UpdatedRowSource = UpdateRowSource.Both
            End With
            With insCmd.Parameters
                .Add("@MaintenanceID", SqlDbType.BigInt, 8, "MaintenanceID")
                .Add("@MaintenanceActivityNumberID", SqlDbType.Int, 4, "MaintenanceActivityNumberID")
                .Add("@MaintenanceActivityReasonTypeID", SqlDbType.Int, 4, "MaintenanceActivityReasonTypeID")
                .Add("@MaintenanceRequestDate", SqlDbType.DateTime, 8, "MaintenanceRequestDate")
                .Add("@MaintenanceRequestByID", SqlDbType.Int, 4, "MaintenanceRequestByID")
                .Add("@MaintenanceDate", SqlDbType.DateTime, 8, "MaintenanceDate")
                .Add("@MaintenanceTime", SqlDbType.DateTime, 8, "MaintenanceTime")
                .Add("@MaintenanceBy", SqlDbType.NVarChar, 75, "MaintenanceBy")
                .Add("@WorkOrder", SqlDbType.NVarChar, 30, "WorkOrder")
                .Add("@RequestComment", SqlDbType.NVarChar, 200, "RequestComment")
                .Add("@ActivityComment", SqlDbType.NVarChar, 200, "ActivityComment")
                .Add("@Status", SqlDbType.TinyInt, 1, "Status")
                .Add("@SignPostID", SqlDbType.Int, 4, "SignPostID")
                .Add("@SignPlateID", SqlDbType.Int, 4, "SignPlateID")
            End With
            _maintenanceAdapter.InsertCommand = insCmd

            With delCmd
                ' A deleted row is kept and flagged, as the other inventory tables do.
                .CommandText = "UPDATE Maintenance SET DeleteFlag = 1 WHERE MaintenanceID = @MaintenanceID"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
            End With
            delCmd.Parameters.Add("@MaintenanceID", SqlDbType.BigInt, 8, "MaintenanceID")
            _maintenanceAdapter.DeleteCommand = delCmd
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "public methods"
    'Fills the dataset from the database. For each parent record passed inventory class will
    'call this method to fill maintenance history table
    Public Sub Fill(ByVal dSet As DataSet, ByVal parentKeyColumn As DataColumn, ByVal ID As Integer)
        ' KeyName is the select parameter to bind; ParentKeyName is the Maintenance column that
        ' becomes the child side of the relation.
        Dim KeyName As String = Nothing
        Dim ParentKeyName As String = Nothing
        Try
            ' Keeping the DataSet here is what lets Clear, Save and RedoKeys work later.
            _dataSet = dSet
            'Fill maintenance history table
            Select Case _parentInventoryType
                Case InventoryType.SignPlates
                    KeyName = "@SignPlateID"
                    ParentKeyName = "SignPlateID"
                Case InventoryType.SignPosts
                    KeyName = "@SignPostID"
                    ParentKeyName = "SignPostID"
            End Select

            ' Example: a SignPosts instance with ID 42 sets @SignPostID to 42 while @SignPlateID
            ' stays DBNull, so only that post's records load.
            _maintenanceAdapter.SelectCommand.Parameters.Item(KeyName).Value = ID

            ' The Maintenance table is not cleared first, so records loaded by successive calls
            ' for different parents gather in the same table.
            Me._maintenanceAdapter.Fill(_dataSet, "Maintenance")

            'Fills maintenance activity numbers code table
            Dim selCmd As New SqlCeCommand
            Dim selCmdDA As New SqlCeDataAdapter


            With selCmd
                ' Lists activity numbers still active (no InactiveDate, or one in the future) that
                ' are linked to this inventory kind. The category ID is 7 when the plate key is
                ' set and 6 when the post key is set; with neither set, the comparison with NULL
                ' matches nothing. The display text joins code and description with ' - '.
                .CommandText = "SELECT man.MaintenanceActivityNumberID, LocalActivityCode + ' - ' + [Description] AS LocalActivityCode, man.InstallFlag, man.RemoveFlag, man.InspectionFlag " & _
                                "FROM MaintenanceActivityNumbers AS man INNER JOIN ActivityNumbers_InventoryType AS an_it ON man.MaintenanceActivityNumberID = an_it.MaintenanceActivityNumberID " & _
                                "WHERE (man.[InactiveDate] Is Null Or man.[InactiveDate]>getdate()) AND an_it.[InventoryCategoryTypeID]=" & _
                                "case when @SignPlateID is not null then 7 when @SignPostID is not null then 6 else NULL end"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With selCmd.Parameters
                .Add("@SignPostID", SqlDbType.Int, 4).Value = DBNull.Value
                .Add("@SignPlateID", SqlDbType.Int, 4).Value = DBNull.Value
                ' The CASE only tests which key is non-null, so the ID's value does not change
                ' which codes are listed.
                .Item(KeyName).Value = ID
            End With
            selCmdDA.SelectCommand = selCmd
            ' A second Fill on the same DataSet loads the lookups afresh instead of appending.
            If _dataSet.Tables.Contains("MaintenanceActivityNumberCode") Then _dataSet.Tables("MaintenanceActivityNumberCode").Clear()
            selCmdDA.Fill(_dataSet, "MaintenanceActivityNumberCode")

            'Fills maintenance activity reasons code table
            With selCmdDA.SelectCommand
                ' The same adapter and command are reused for the next two lookups; these queries
                ' take no parameters, so the plate and post parameters are cleared.
                .CommandText = "SELECT MaintenanceActivityReasonType.MaintenanceActivityReasonTypeID, MaintenanceActivityReasonType.MaintenanceActivityReasonTypeCode, MaintenanceActivityReasonType.[Description] " & _
                " FROM MaintenanceActivityReasonType" & _
                " WHERE MaintenanceActivityReasonType.[InactiveDate] Is Null Or MaintenanceActivityReasonType.[InactiveDate] > getdate()" & _
                " ORDER BY MaintenanceActivityReasonType.SortOrder, MaintenanceActivityReasonType.[Description]"
                .Parameters.Clear()
            End With
            If _dataSet.Tables.Contains("MaintenanceActivityReasonCode") Then _dataSet.Tables("MaintenanceActivityReasonCode").Clear()
            selCmdDA.Fill(_dataSet, "MaintenanceActivityReasonCode")

            'Fills maintenance request by code table
            With selCmdDA.SelectCommand
                ' ISNULL turns a missing name or code into an empty label, because joining a NULL
                ' to a string yields NULL.
                .CommandText = "SELECT MaintenanceRequestByID, ISNULL(RequestByName +  ' - ' + RequestByCode,'') AS RequestBy FROM MaintenanceRequestBy mrb join RequestByType rbt on mrb.RequestByTypeID = rbt.RequestByTypeID Order By RequestByName"
                .Parameters.Clear()
            End With
            If _dataSet.Tables.Contains("MaintenanceRequestBy") Then _dataSet.Tables("MaintenanceRequestBy").Clear()
            selCmdDA.Fill(_dataSet, "MaintenanceRequestBy")

            'Finally, set realtionsip, once for the DataSet
            If Not _dataSet.Relations.Contains(RelationshipName) Then
                ' The parent table, named after the inventory kind and holding a column with
                ' parentKeyColumn's name, must already be in the DataSet. Passing True also adds a
                ' unique constraint on the parent column and a foreign key on Maintenance's
                ' SignPlateID or SignPostID, so each loaded Maintenance row needs a matching
                ' parent row.
                _dataSet.Relations.Add(RelationshipName, _
                                       _dataSet.Tables(_parentInventoryType.ToString).Columns(parentKeyColumn.ColumnName), _
                                       _dataSet.Tables("Maintenance").Columns(ParentKeyName), True)
            End If

            ' Re-seeded from SignRateData.GetSeed on every Fill, so new rows take keys from that
            ' seed upward, one apart; RedoKeys reads the seed again before a save.
            With _dataSet.Tables("Maintenance").Columns("MaintenanceID")
                .AutoIncrement = True
                .AutoIncrementSeed = SignRateData.GetSeed("Maintenance", "MaintenanceID")
                .AutoIncrementStep = 1
            End With

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'Clears dataset from mem but does not pu changes back to database
    Public Sub Clear()
        ' Only the Maintenance rows are dropped, pending edits included; the three lookup tables
        ' and the relation stay. _dataSet must already be set by Fill.
        _dataSet.Tables("Maintenance").Clear()
    End Sub

    'Determines if column has changed
    Private Enum DataType
        ''' <summary>
        ''' Chooses the conversion SetColumnHasChanged uses for its comparison; Dbl compares as
        ''' Decimal.
        ''' </summary>
        Int
        Dbl
        Str
        Bool
        DateTime
        Byt
    End Enum

    ''' <summary>
    ''' Compares a column's Original and current values and sets its flag column to True when they
    ''' differ; it never writes False, so a flag that is already True stays True. The row must have
    ''' an Original version, which Save ensures by calling this only for Modified rows. Examples: 5
    ''' to 7 sets the flag. Null to 3, or 3 to null, also sets it, because the first test fails the
    ''' reference check and the second needs both values non-null. Null to null leaves it alone.
    ''' </summary>
    Private Sub SetColumnHasChanged(ByVal row As DataRow, ByVal columnName As String, ByVal updateColumnName As String, ByVal t As DataType)
        With row
            Select Case t
                Case DataType.Int
                    ' DBNull.Value is a single instance, so Is is True here only when both
                    ' versions are null.
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value OrElse .Item(columnName) Is DBNull.Value) AndAlso .Item(columnName, DataRowVersion.Original) Is .Item(columnName) Then
                        'If both null keep current value in 
                        'update flag so there is no change
                    ElseIf (Not .Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not .Item(columnName) Is DBNull.Value) AndAlso CInt(row(columnName, DataRowVersion.Original)) = CInt(row(columnName)) Then
                        'If both values equal then current value is ok, keep as is
                    Else
                        'Value has changed so needs to be updated
                        .Item(updateColumnName) = True
                    End If
                Case DataType.Dbl
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value OrElse .Item(columnName) Is DBNull.Value) AndAlso .Item(columnName, DataRowVersion.Original) Is .Item(columnName) Then
                        'If both null keep current value in 
                        'update flag so there is no change
                    ElseIf (Not .Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not .Item(columnName) Is DBNull.Value) AndAlso CDec(.Item(columnName, DataRowVersion.Original)) = CDec(.Item(columnName)) Then
                        'If both values equal then current value is ok, keep as is
                    Else
                        'Value has changed so needs to be updated
                        .Item(updateColumnName) = True
                    End If
                ' String.Equals tells case apart, so changing "abc" to "ABC" is flagged.
                Case DataType.Str
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value OrElse .Item(columnName) Is DBNull.Value) AndAlso .Item(columnName, DataRowVersion.Original) Is .Item(columnName) Then
                        'If both null keep current value in 
                        'update flag so there is no change
                    ElseIf (Not .Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not .Item(columnName) Is DBNull.Value) AndAlso String.Equals(CStr(.Item(columnName, DataRowVersion.Original)), CStr(.Item(columnName))) Then
                        'If both values equal then current value is ok, keep as is
                    Else
                        'Value has changed so needs to be updated
                        .Item(updateColumnName) = True
                    End If
                Case DataType.Bool
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value OrElse .Item(columnName) Is DBNull.Value) AndAlso .Item(columnName, DataRowVersion.Original) Is .Item(columnName) Then
                        'If both null keep current value in 
                        'update flag so there is no change
                    ElseIf (Not .Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not .Item(columnName) Is DBNull.Value) AndAlso CBool(.Item(columnName, DataRowVersion.Original)) = CBool(.Item(columnName)) Then
                        'If both values equal then current value is ok, keep as is
                    Else
                        'Value has changed so needs to be updated
                        .Item(updateColumnName) = True
                    End If
                ' Dates compare down to the tick, so a change of time of day alone also sets the
                ' flag.
                Case DataType.DateTime
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value OrElse .Item(columnName) Is DBNull.Value) AndAlso .Item(columnName, DataRowVersion.Original) Is .Item(columnName) Then
                        'If both null keep current value in 
                        'update flag so there is no change
                    ElseIf (Not .Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not .Item(columnName) Is DBNull.Value) AndAlso CDate(.Item(columnName, DataRowVersion.Original)) = CDate(.Item(columnName)) Then
                        'If both values equal then current value is ok, keep as is
                    Else
                        'Value has changed so needs to be updated
                        .Item(updateColumnName) = True
                    End If
                ' Used for Status, a TinyInt column.
                Case DataType.Byt
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value OrElse .Item(columnName) Is DBNull.Value) AndAlso .Item(columnName, DataRowVersion.Original) Is .Item(columnName) Then
                        'If both null keep current value in 
                        'update flag so there is no change
                    ElseIf (Not .Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not .Item(columnName) Is DBNull.Value) AndAlso CByte(.Item(columnName, DataRowVersion.Original)) = CByte(.Item(columnName)) Then
                        'If both values equal then current value is ok, keep as is
                    Else
                        'Value has changed so needs to be updated
                        .Item(updateColumnName) = True
                    End If
            End Select
        End With
    End Sub

    'Saves dataset back to databse
    Public Sub Save()
        ' RedoKeys runs first so the events and every Update below see the final MaintenanceID
        ' values.
        Try
            RedoKeys()
            If _dataSet.GetChanges(DataRowState.Added) IsNot Nothing Then
                ' GetChanges hands back a copy of the added rows, so reading them here changes no
                ' row state. Each History row is matched against the activity code table by
                ' MaintenanceActivityNumberID, and CInt and CDate need that ID and MaintenanceDate
                ' to be set on History rows.
                For Each addedRow As DataRow In _dataSet.GetChanges(DataRowState.Added).Tables("Maintenance").Rows
                    If CInt(addedRow("Status")) = StatusType.History Then
                        For Each codeRow As DataRow In _dataSet.Tables("MaintenanceActivityNumberCode").Rows
                            If CInt(addedRow("MaintenanceActivityNumberID")) = CInt(codeRow("MaintenanceActivityNumberID")) Then
                                If codeRow("InspectionFlag") IsNot DBNull.Value AndAlso CBool(codeRow("InspectionFlag")) Then
                                    RaiseEvent InspectionDateChange(codeRow("LocalActivityCode").ToString, CDate(addedRow("MaintenanceDate")))
                                ElseIf codeRow("InstallFlag") IsNot DBNull.Value AndAlso CBool(codeRow("InstallFlag")) Then
                                    RaiseEvent DateInstalledChange(codeRow("LocalActivityCode").ToString, CDate(addedRow("MaintenanceDate")))
                                End If
                            End If
                        Next
                    End If
                Next
            End If
            ' Modified History rows raise the same events on every save, whether or not their
            ' MaintenanceDate changed.
            If _dataSet.GetChanges(DataRowState.Modified) IsNot Nothing Then
                For Each modifiedRow As DataRow In _dataSet.GetChanges(DataRowState.Modified).Tables("Maintenance").Rows
                    If CInt(modifiedRow("Status")) = StatusType.History Then
                        For Each codeRow As DataRow In _dataSet.Tables("MaintenanceActivityNumberCode").Rows
                            If CInt(modifiedRow("MaintenanceActivityNumberID")) = CInt(codeRow("MaintenanceActivityNumberID")) Then
                                If codeRow("InspectionFlag") IsNot DBNull.Value AndAlso CBool(codeRow("InspectionFlag")) Then
                                    RaiseEvent InspectionDateChange(codeRow("LocalActivityCode").ToString, CDate(modifiedRow("MaintenanceDate")))
                                ElseIf codeRow("InstallFlag") IsNot DBNull.Value AndAlso CBool(codeRow("InstallFlag")) Then
                                    RaiseEvent DateInstalledChange(codeRow("LocalActivityCode").ToString, CDate(modifiedRow("MaintenanceDate")))
                                End If
                            End If
                        Next
                    End If
                Next
            End If


            ' A one-element array that is reused, so Update is handed exactly one row per call.
            Dim dRows(0) As DataRow

            ' The Deleted state is included because CurrentRows alone leaves out deleted rows, and
            ' then their flag-only delete command would never run.
            For Each dr As DataRow In _dataSet.Tables("Maintenance").Select("", "", DataViewRowState.CurrentRows Or DataViewRowState.Deleted)
                If dr.RowState = DataRowState.Modified Then
                    ' Writing the flag columns between BeginEdit and EndEdit keeps the row
                    ' Modified with its Original values intact, so Update still picks the update
                    ' command.
                    dr.BeginEdit()
                    SetColumnHasChanged(dr, "MaintenanceActivityNumberID", "UpdateMaintenanceActivityNumberID", DataType.Int)
                    SetColumnHasChanged(dr, "MaintenanceActivityReasonTypeID", "UpdateMaintenanceActivityReasonTypeID", DataType.Int)
                    SetColumnHasChanged(dr, "MaintenanceRequestDate", "UpdateMaintenanceRequestDate", DataType.DateTime)
                    SetColumnHasChanged(dr, "MaintenanceRequestByID", "UpdateMaintenanceRequestByID", DataType.Int)
                    SetColumnHasChanged(dr, "MaintenanceDate", "UpdateMaintenanceDate", DataType.DateTime)
                    SetColumnHasChanged(dr, "MaintenanceTime", "UpdateMaintenanceTime", DataType.DateTime)
                    SetColumnHasChanged(dr, "MaintenanceBy", "UpdateMaintenanceBy", DataType.Str)
                    SetColumnHasChanged(dr, "WorkOrder", "UpdateWorkOrder", DataType.Str)
                    SetColumnHasChanged(dr, "RequestComment", "UpdateRequestComment", DataType.Str)
                    SetColumnHasChanged(dr, "ActivityComment", "UpdateActivityComment", DataType.Str)
                    SetColumnHasChanged(dr, "Status", "UpdateStatus", DataType.Byt)
                    dr.EndEdit()
                End If
                dRows(0) = dr
                ' Rows go one at a time, so if one fails, the rows already sent stay saved and
                ' accepted while the rest stay pending. The adapter runs no command for Unchanged
                ' rows.
                _maintenanceAdapter.Update(dRows)
                ' Update accepts a deleted row itself, which takes it out of the table, so the loop
                ' walks a copy of the rows and leaves that one be.
                If dr.RowState <> DataRowState.Detached Then
                    ' Accepting makes the row Unchanged, so a second Save does not send it again.
                    dr.AcceptChanges()
                End If
            Next
        Catch ex As SqlCeException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'If added rows keys are in the same range as unchanged rows then renumber table with keys beyond defualts
    Private Sub RedoKeys()
        ' New rows keep the keys they got from the seed of an earlier Fill. If
        ' SignRateData.GetSeed now returns a value above any new row's key, every new row is
        ' renumbered from that seed. Example: with the seed now 500, new rows 498 and 499 become
        ' 500 and 501.
        Dim ResetKeys As Boolean = False
        Dim MaintenanceSeed As Int64 = SignRateData.GetSeed("Maintenance", "MaintenanceID")
        Dim offsetKey As Int64 = 0
        Dim hasReset As Boolean = False


        If _dataSet.Tables("Maintenance").GetChanges(DataRowState.Added) IsNot Nothing Then
            For Each row As DataRow In _dataSet.Tables("Maintenance").GetChanges(DataRowState.Added).Rows
                ' hasReset only stops the test after the first hit; one low key is enough to
                ' renumber all added rows.
                If Not hasReset AndAlso MaintenanceSeed > Convert.ToInt64(row("MaintenanceID")) Then
                    ResetKeys = True
                    hasReset = True
                End If
            Next
        End If

        If ResetKeys Then
            ' A full copy keeps every row and its versions while the live table is cleared and
            ' rebuilt.
            Dim tbl As DataTable = _dataSet.Tables("Maintenance").Copy
            Dim newRow As DataRow

            _dataSet.Tables("Maintenance").Clear()

            'Copy unchanged rows to original table
            If tbl.GetChanges(DataRowState.Unchanged) IsNot Nothing Then
                For Each row As DataRow In tbl.GetChanges(DataRowState.Unchanged).Rows
                    newRow = _dataSet.Tables("Maintenance").NewRow
                    ' AcceptChanges after each add leaves these rows Unchanged, as they were
                    ' before.
                    newRow.ItemArray = row.ItemArray
                    _dataSet.Tables("Maintenance").Rows.Add(newRow)
                    newRow.AcceptChanges()
                Next
            End If

            'Copy edited and deleted rows with their original values, so Save still sends them
            For Each row As DataRow In tbl.Rows
                ' The rebuilt table holds unchanged rows first, then edited and deleted ones, then
                ' new ones, and Save walks the rows in that order.
                If row.RowState = DataRowState.Modified Or row.RowState = DataRowState.Deleted Then _dataSet.Tables("Maintenance").ImportRow(row)
            Next

            'Renumber new rows
            If tbl.GetChanges(DataRowState.Added) IsNot Nothing Then
                ' Column 0 is taken to be MaintenanceID, the first column the select returns, so
                ' copying starts at index 1 and the new key is not overwritten. These rows are
                ' added without AcceptChanges, so they stay Added and Save inserts them.
                For Each row As DataRow In tbl.GetChanges(DataRowState.Added).Rows
                    newRow = _dataSet.Tables("Maintenance").NewRow
                    ' offsetKey counts up from 0, giving seed, seed+1 and so on.
                    newRow.Item("MaintenanceID") = MaintenanceSeed + offsetKey
                    For i As Integer = 1 To newRow.ItemArray.Length - 1
                        newRow.Item(i) = row.ItemArray(i)
                    Next
                    _dataSet.Tables("Maintenance").Rows.Add(newRow)
                    offsetKey += 1
                Next
            End If

        End If

    End Sub

#End Region

End Class
