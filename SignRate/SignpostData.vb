Option Compare Text

Imports System.Data.SqlServerCe
Imports SignRateClassLib
Imports SignRateClassLib.SignRateData

''' <summary>
''' Holds one signpost row, its two drop-down lookup tables, its current signplates and its
''' maintenance tables in one DataSet. Callers rely on Rows(0) of the signpost table being the post
''' being edited.
''' </summary>
Public Class SignpostData
    Inherits MaintenanceInventoryData

    Private _dataSet As DataSet
    Private _featureKey As String
    Private daSignpost As New SqlCeDataAdapter
    Private daSignplates As New SqlCeDataAdapter
    Private _maintenance As New MaintenanceData(MaintenanceData.InventoryType.SignPosts)

    ''' <summary>
    ''' These are positions in DataSet.Tables and hold only because InitDataSet fills the tables in
    ''' this order. The maintenance tables are filled afterwards and sit after index 3. Reordering
    ''' the fills breaks every TableIndex lookup.
    ''' </summary>
    Public Enum TableIndex As Integer
        Signpost = 0
        SignPostType = 1
        SignPostTreatmentType = 2
        Signplates = 3
    End Enum

    Public Overrides ReadOnly Property DataSet() As DataSet
        Get
            Return _dataSet
        End Get
    End Property

    Public Overrides ReadOnly Property FeatureKey() As String
        Get
            Return _featureKey
        End Get
    End Property

    Public Overrides ReadOnly Property Maintenance() As MaintenanceData
        Get
            Return _maintenance
        End Get
    End Property


    Public Sub New()
        MyClass.New(0)
    End Sub

    ''' <summary>
    ''' CInt throws when ID is not numeric; the exception propagates to the caller.
    ''' </summary>
    Public Sub New(ByVal ID As String)
        MyClass.New(CInt(ID))
    End Sub

    ''' <summary>
    ''' When no signpost has this ID (for example ID 0), one blank row is added so Rows(0) always
    ''' exists. That row is Added, so a later Save inserts it.
    ''' </summary>
    Public Sub New(ByVal ID As Integer)
        MyClass.New(New DataSet, ID)
        Try
            If DataSet.Tables(TableIndex.Signpost).Rows.Count = 0 Then
                With DataSet.Tables(TableIndex.Signpost)
                    .Rows.Add(.NewRow())
                End With
            End If
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while adding a new row to the empty signpost datatable.", ex, "clsSignpostData", String.Format("New(ID = {0})", ID)))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The adapters must be built before InitDataSet, because it fills through them. Unlike the
    ''' Integer constructor, this one does not add a blank row when the ID is not found.
    ''' </summary>
    Public Sub New(ByVal dataSet As DataSet, ByVal ID As Integer)
        _dataSet = dataSet
        Try
            'Create the signpost adapter
            InitSignpostAdapter()

            'Create the signplate adapter
            InitSignplateAdapter()

            'Fill and set the necessary properties of the dataset
            InitDataSet(ID)
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while initializing new signpost class.", ex, "clsSignpostData", String.Format("New(dataset, ID = {0})", ID)))
            Throw ex
        End Try
    End Sub

#Region " Initialize Data Members "
    Private Sub InitSignpostAdapter()
        Try
            Dim selectCommand As New SqlCeCommand
            Dim updateCommand As New SqlCeCommand
            Dim insertCommand As New SqlCeCommand
            Dim deleteCommand As New SqlCeCommand


            'Setup the select command
            With selectCommand
                ' The join to RoadMaster brings in RoadNumber, which Save converts back to a
                ' RoadID for inserts. The Update* and flag columns are selected so Save can set
                ' them and the update command can bind them.
                .CommandText = "SELECT SignpostID, RoadNumber, Milepost, SignPostTypeID,NumberOfPosts,SideOfRoad,Offset,PostLength,SignPostTreatmentTypeID,ConditionPost,LastInspection,InspectionInterval,DateInstalled,DateRemoved,X,Y,Z,SpatialID,DistanceRequirement,Comment,UpdateSignPostTypeID,UpdateMilepost,UpdateNumberOfPosts,UpdateSideOfRoad,UpdateOffset,UpdatePostLength,UpdateSignPostTreatmentTypeID,UpdateConditionPost,UpdateLastInspection,UpdateInspectionInterval,UpdateDateInstalled,UpdateX,UpdateY,UpdateZ,UpdateSpatialID,UpdateDistanceRequirement,UpdateComment,UpdateFlag,InsertFlag,DeleteFlag FROM Signposts JOIN RoadMaster ON Signposts.RoadID = RoadMaster.RoadID WHERE SignpostID = @SignpostID "
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
            End With
            'Add the parameter to the select command
            selectCommand.Parameters.Add("@SignpostID", SqlDbType.Int, 4)
            daSignpost.SelectCommand = selectCommand

            'Setup the update command
            With updateCommand
                ' The RoadID column is not part of this update, so a changed RoadNumber is not
                ' written by it. UpdateFlag is set to 1 on every update, regardless of which
                ' fields changed.
                .CommandText = _
                  "UPDATE Signposts SET " & _
                        "Milepost = @Milepost," & _
                        "SignPostTypeID = @SignPostTypeID," & _
                        "NumberOfPosts = @NumberOfPosts," & _
                        "SideOfRoad = @SideOfRoad," & _
                        "Offset = @Offset," & _
                        "PostLength = @PostLength," & _
                        "SignPostTreatmentTypeID = @SignPostTreatmentTypeID," & _
                        "ConditionPost = @ConditionPost," & _
                        "LastInspection = @LastInspection," & _
                        "InspectionInterval = @InspectionInterval," & _
                        "DateInstalled = @DateInstalled," & _
                        "DateRemoved = @DateRemoved," & _
                        "X = @X," & _
                        "Y = @Y," & _
                        "Z = @Z," & _
                        "SpatialID = @SpatialID," & _
                        "DistanceRequirement = @DistanceRequirement," & _
                        "Comment = @Comment, " & _
                        "UpdateSignPostTypeID=@UpdateSignPostTypeID," & _
                        "UpdateMilepost=@UpdateMilepost," & _
                        "UpdateNumberOfPosts=@UpdateNumberOfPosts," & _
                        "UpdateSideOfRoad=@UpdateSideOfRoad," & _
                        "UpdateOffset=@UpdateOffset," & _
                        "UpdatePostLength=@UpdatePostLength," & _
                        "UpdateSignPostTreatmentTypeID=@UpdateSignPostTreatmentTypeID," & _
                        "UpdateConditionPost=@UpdateConditionPost," & _
                        "UpdateLastInspection=@UpdateLastInspection," & _
                        "UpdateInspectionInterval=@UpdateInspectionInterval," & _
                        "UpdateDateInstalled=@UpdateDateInstalled," & _
                        "UpdateX=@UpdateX," & _
                        "UpdateY=@UpdateY," & _
                        "UpdateZ=@UpdateZ," & _
                        "UpdateSpatialID=@UpdateSpatialID," & _
                        "UpdateDistanceRequirement=@UpdateDistanceRequirement," & _
                        "UpdateComment=@UpdateComment," & _
                        "UpdateFlag=1" & _
                  "WHERE" & _
                        "	SignpostID = @SignpostID"
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
            End With

            'Add the parameters to the update command
            With updateCommand.Parameters
                ' Parameters bound to a source column take the row's current value when the
                ' adapter runs.
                .Add("@SignpostID", SqlDbType.Int, 4, "SignpostID")
                .Add("@MilePost", SqlDbType.Decimal, 4, "Milepost")
                .Add("@SignPostTypeID", SqlDbType.Int, 4, "SignPostTypeID")
                .Add("@NumberOfPosts", SqlDbType.Int, 4, "NumberOfPosts")
                .Add("@SideOfRoad", SqlDbType.NVarChar, 3, "SideOfRoad")
                .Add("@Offset", SqlDbType.Decimal, 9, "Offset")
                .Add("@PostLength", SqlDbType.Int, 4, "PostLength")
                .Add("@SignPostTreatmentTypeID", SqlDbType.Int, 4, "SignPostTreatmentTypeID")
                .Add("@ConditionPost", SqlDbType.TinyInt, 1, "ConditionPost")
                .Add("@LastInspection", SqlDbType.DateTime, 8, "LastInspection")
                .Add("@InspectionInterval", SqlDbType.Int, 4, "InspectionInterval")
                .Add("@DateInstalled", SqlDbType.DateTime, 8, "DateInstalled")
                .Add("@DateRemoved", SqlDbType.DateTime, 8, "DateRemoved")
                .Add("@X", SqlDbType.Decimal, 9, "X")
                .Add("@Y", SqlDbType.Decimal, 9, "Y")
                .Add("@Z", SqlDbType.Decimal, 9, "Z")
                .Add("@SpatialID", SqlDbType.NVarChar, 25, "SpatialID")
                .Add("@DistanceRequirement", SqlDbType.NVarChar, 20, "DistanceRequirement")
                .Add("@UpdateSignPostTypeID", SqlDbType.Bit, 1, "UpdateSignPostTypeID")
                .Add("@UpdateMilepost", SqlDbType.Bit, 1, "UpdateMilepost")
                .Add("@UpdateNumberOfPosts", SqlDbType.Bit, 1, "UpdateNumberOfPosts")
                .Add("@UpdateSideOfRoad", SqlDbType.Bit, 1, "UpdateSideOfRoad")
                .Add("@UpdateOffset", SqlDbType.Bit, 1, "UpdateOffset")
                .Add("@UpdatePostLength", SqlDbType.Bit, 1, "UpdatePostLength")
                .Add("@UpdateSignPostTreatmentTypeID", SqlDbType.Bit, 1, "UpdateSignPostTreatmentTypeID")
                .Add("@UpdateConditionPost", SqlDbType.Bit, 1, "UpdateConditionPost")
                .Add("@UpdateLastInspection", SqlDbType.Bit, 1, "UpdateLastInspection")
                .Add("@UpdateInspectionInterval", SqlDbType.Bit, 1, "UpdateInspectionInterval")
                .Add("@UpdateDateInstalled", SqlDbType.Bit, 1, "UpdateDateInstalled")
                .Add("@UpdateX", SqlDbType.Bit, 1, "UpdateX")
                .Add("@UpdateY", SqlDbType.Bit, 1, "UpdateY")
                .Add("@UpdateZ", SqlDbType.Bit, 1, "UpdateZ")
                .Add("@UpdateSpatialID", SqlDbType.Bit, 1, "UpdateSpatialID")
                .Add("@UpdateDistanceRequirement", SqlDbType.Bit, 1, "UpdateDistanceRequirement")
                .Add("@Comment", SqlDbType.NVarChar, 255, "Comment")
                .Add("@UpdateComment", SqlDbType.Bit, 1, "UpdateComment")
                daSignpost.UpdateCommand = updateCommand
            End With

            'Setup the insert command
            With insertCommand
                ' InsertFlag is the literal 1 on every inserted signpost.
                .CommandText = "Insert Signposts " & _
                  "(SignPostID,RoadID,SignPostTypeID,Milepost,NumberOfPosts,SideOfRoad,Offset,PostLength,SignPostTreatmentTypeID,ConditionPost,LastInspection,InspectionInterval,DateInstalled,DateRemoved,X,Y,Z,SpatialID,DistanceRequirement,Comment,InsertFlag) " & _
                  "VALUES(@SignPostID,@RoadID,@SignPostTypeID,@Milepost,@NumberOfPosts,@SideOfRoad,@Offset,@PostLength,@SignPostTreatmentTypeID,@ConditionPost,@LastInspection,@InspectionInterval,@DateInstalled,@DateRemoved,@X,@Y,@Z,@SpatialID,@DistanceRequirement,@Comment,1)"

                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
                ' Both lets any returned row or output parameter be copied back into the DataRow
                ' after the insert.
                .UpdatedRowSource = UpdateRowSource.Both
            End With

            'Add the parameters to the insert command
            With insertCommand.Parameters
                .Add("@SignpostID", SqlDbType.Int, 4, "SignpostID")
                ' This parameter has no source column; Save sets its value from GetRoadID before
                ' each insert.
                .Add("@RoadID", SqlDbType.Int, 4)
                .Add("@MilePost", SqlDbType.Decimal, 4, "Milepost")
                .Add("@SignPostTypeID", SqlDbType.Int, 4, "SignPostTypeID")
                .Add("@NumberOfPosts", SqlDbType.Int, 4, "NumberOfPosts")
                .Add("@SideOfRoad", SqlDbType.NVarChar, 3, "SideOfRoad")
                .Add("@Offset", SqlDbType.Decimal, 9, "Offset")
                .Add("@PostLength", SqlDbType.Int, 4, "PostLength")
                .Add("@SignPostTreatmentTypeID", SqlDbType.Int, 4, "SignPostTreatmentTypeID")
                .Add("@ConditionPost", SqlDbType.TinyInt, 1, "ConditionPost")
                .Add("@LastInspection", SqlDbType.DateTime, 8, "LastInspection")
                .Add("@InspectionInterval", SqlDbType.Int, 4, "InspectionInterval")
                .Add("@DateInstalled", SqlDbType.DateTime, 8, "DateInstalled")
                .Add("@DateRemoved", SqlDbType.DateTime, 8, "DateRemoved")
                .Add("@X", SqlDbType.Decimal, 9, "X")
                .Add("@Y", SqlDbType.Decimal, 9, "Y")
                .Add("@Z", SqlDbType.Decimal, 9, "Z")
                .Add("@SpatialID", SqlDbType.NVarChar, 25, "SpatialID")
                .Add("@DistanceRequirement", SqlDbType.NVarChar, 20, "DistanceRequirement")
                .Add("@HistoricalRoadname", SqlDbType.NVarChar, 100).Value = DBNull.Value
                .Add("@HistoricalLocation", SqlDbType.NVarChar, 100).Value = DBNull.Value
                .Add("@Comment", SqlDbType.NVarChar, 255, "Comment")
                daSignpost.InsertCommand = insertCommand
            End With

            'Setup the delete command
            With deleteCommand
                ' A delete is a soft delete: the Signposts row stays and only gets DateRemoved and
                ' DeleteFlag=1. @DateRemoved has no source column; Delete sets it before calling
                ' Save.
                .CommandText = "Update SignPosts Set DateRemoved=@DateRemoved, DeleteFlag=1 where SignPostID = @SignPostID"
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
            End With

            'Add the parameters to the delete command
            With deleteCommand.Parameters
                .Add("@SignpostID", SqlDbType.Int, 4, "SignpostID")
                .Add("@DateRemoved", SqlDbType.DateTime, 8)
                daSignpost.DeleteCommand = deleteCommand
            End With

        Catch ex As Exception
            LogException(New MobilityException("Error occurred while initializing the signpost data adapter.", ex, "clsSignpostData", "InitSignpostAdapter()"))
            Throw ex
        End Try
    End Sub

    Private Sub InitSignplateAdapter()
        Try
            'Setup the select command
            Dim selectCommand As New SqlCeCommand
            With selectCommand
                ' Only plates with no DateRemoved, or a DateRemoved later than now, are loaded,
                ' ordered by MountPosition. The LEFT OUTER JOIN keeps plates that have no matching
                ' SignPlateType row.
                .CommandText = "SELECT SignPlateID,SignPostID,Legend,Signplates.SignColorTypeID,Signplates.PlateMaterialTypeID,Signplates.SheetingMaterialTypeID,SerialNumber,MountPosition,Height,Orientation,SignPlateBarCode,LegendDetail,SignPlateSize,ConditionPlate,ConditionVisibility,ConditionReflectivity,ConditionOverall,DateInstalled,DateRemoved FROM Signplates LEFT OUTER JOIN SignPlateType ON Signplates.SignPlateTypeID = SignPlateType.SignPlateTypeID WHERE SignpostID = @SignpostID and (DateRemoved IS NULL OR DateRemoved > GetDate()) ORDER BY MountPosition"
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
            End With
            ' The value is set before every Fill, in both InitDataSet and RefreshSignplates.
            selectCommand.Parameters.Add("@SignpostID", SqlDbType.Int)
            daSignplates.SelectCommand = selectCommand
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while initializing the signplate data adapter.", ex, "clsSignpostData", "InitSignpostAdapter()"))
            Throw ex
        End Try
    End Sub

    Private Sub InitDataSet(ByVal ID As Integer)
        Try
            'Add the parameters needed to populate the select commands
            daSignpost.SelectCommand.Parameters("@SignpostID").Value = ID
            ' The table is named from InventoryType.SignPosts and is the first table filled, so it
            ' sits at TableIndex.Signpost.
            daSignpost.Fill(DataSet, MaintenanceData.InventoryType.SignPosts.ToString)

            Dim selectCommand As New SqlCeCommand
            Dim da As SqlCeDataAdapter

            'Get the drop down values
            With selectCommand
                ' Inactive types stay in the list when this post currently uses them, so the
                ' stored value can still be shown. A null SortOrder sorts as 255. For example,
                ' orders 1, 2 and NULL list as 1, 2, then the NULL entry.
                .CommandText = _
                  "SELECT SignpostTypeID, [Description] " & _
                    "FROM SignpostType " & _
                    "WHERE ( (InactiveDate IS NULL) OR (InactiveDate > GetDate()) or (SignpostTypeID IN (select SignpostTypeID from signposts where signpostid = @SignpostID))) " & _
                    "order by isnull(SortOrder, 255), [description]"

                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection

                ' Now we need to set up parameters for the select command.
                .Parameters.AddWithValue("@SignpostID", ID)
            End With

            da = New SqlCeDataAdapter(selectCommand)
            da.Fill(DataSet, TableIndex.SignPostType.ToString)

            selectCommand = New SqlCeCommand
            With selectCommand
                ' This uses the same rule as the post type list: active entries, plus the
                ' treatment type this post already has. Null sort orders are placed as 255.
                .CommandText = _
                    "SELECT SignPostTreatmentTypeID, [Description] " & _
                    "FROM SignPostTreatmentType " & _
                    "WHERE ((InactiveDate IS NULL) OR (InactiveDate > GetDate()) or (SignPostTreatmentTypeID IN (select SignPostTreatmentTypeID from signposts where signpostid = @SignpostID))) " & _
                    "order by isnull(sortorder, 255), [description]"

                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection

                ' Now we need to set up parameters for the select command.
                .Parameters.AddWithValue("@SignpostID", ID)
            End With

            da = New SqlCeDataAdapter(selectCommand)
            da.Fill(DataSet, TableIndex.SignPostTreatmentType.ToString)

            daSignplates.SelectCommand.Parameters("@SignpostID").Value = ID
            ' Later code looks this table up as "Signplates". DataSet table lookup falls back to a
            ' case-insensitive match when there is no exact one.
            daSignplates.Fill(DataSet, MaintenanceData.InventoryType.SignPlates.ToString)

            'Fill the maintenance dataset
            _maintenance.Fill(DataSet, DataSet.Tables(TableIndex.Signpost).Columns("SignpostID"), ID)

            'Set the auto increment seed
            With DataSet.Tables(TableIndex.Signpost).Columns("SignpostID")
                .AutoIncrement = True
                ' New rows added to the table get IDs starting at GetSeed's value and rising by 1.
                ' Rows that set SignpostID explicitly, as Clone does, override this.
                .AutoIncrementSeed = GetSeed("Signposts", "SignpostID")
                .AutoIncrementStep = 1
            End With

            'Set the auto increment seed
            With DataSet.Tables("Signplates").Columns("SignplateID")
                .AutoIncrement = True
                ' The same seeding applies to plate rows added to the table, apart from the
                ' placeholder row, which sets its ID to 0.
                .AutoIncrementSeed = GetSeed("Signplates", "SignplateID")
                .AutoIncrementStep = 1
            End With

            'Add a dataset relation
            DataSet.Relations.Add( _
                    "fkSignpostSignplate", _
                        DataSet.Tables(TableIndex.Signpost).Columns("SignpostID"), _
                        DataSet.Tables(TableIndex.Signplates).Columns("SignpostID"), True)

        Catch ex As Exception
            LogException(New MobilityException("Error occurred while initializing the signpost dataset.", ex, "clsSignpostData", String.Format("InitDataSet(ID = {0})", ID)))
            Throw ex
        End Try
    End Sub

#End Region

#Region " Signplate Specific Functions "

    ''' <summary>
    ''' This requires a signpost row at Rows(0). Plates are reloaded by that row's ID, using the
    ''' same active-only filter as the initial load.
    ''' </summary>
    Public Sub RefreshSignplates()
        DataSet.Tables(TableIndex.Signplates).Clear()
        daSignplates.SelectCommand.Parameters("@SignpostID").Value = DataSet.Tables(TableIndex.Signpost).Rows(0)("SignpostID")
        daSignplates.Fill(DataSet, "Signplates")
    End Sub

    ''' <summary>
    ''' This adds a placeholder row with SignplateID 0 and a fixed legend, in the Added state.
    ''' Setting the ID explicitly means the auto-increment value is not used.
    ''' </summary>
    Public Sub AddNewSignPlateRow()
        Dim newRow As DataRow = DataSet.Tables(TableIndex.Signplates).NewRow()
        newRow.Item("SignplateID") = 0
        newRow.Item("SignpostID") = DataSet.Tables(TableIndex.Signpost).Rows(0).Item("SignpostID")
        newRow.Item("Legend") = " ---   Add new record   --- "
        DataSet.Tables(TableIndex.Signplates).Rows.Add(newRow)
    End Sub

    ''' <summary>
    ''' Copies every plate of oldID, including removed ones, to newID and flags each copy with
    ''' InsertFlag 1. New IDs start at MAX(signplateid)+1; for example, a max of 57 and three plates
    ''' gives 58, 59 and 60. On an empty Signplates table MAX returns NULL and CInt throws.
    ''' </summary>
    Public Sub CloneSignPlates(ByVal oldID As Integer, ByVal newID As Integer)
        Dim command As New SqlCeCommand
        Dim signplateCommand As New SqlCeCommand
        Dim sourceData As New DataTable
        Dim resultData As New DataTable
        Dim signplateMaxID As Integer
        Dim da As New SqlCeDataAdapter
        Dim result As SqlCeDataReader
        Dim cb As SqlCeCommandBuilder
        Try
            With command
                .CommandText = "select * from signplates where signpostid = " & oldID
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
            End With

            da.SelectCommand = command
            da.Fill(sourceData)
            ' Only the schema is cloned, so every row added to resultData is in the Added state
            ' and goes out as an insert.
            resultData = sourceData.Clone

            With signplateCommand
                .Connection = SignRateSQLConnection
                .CommandText = "select max(signplateid) from signplates"
                .CommandType = CommandType.Text
            End With
            signplateCommand.Connection.Open()
            result = signplateCommand.ExecuteReader()
            While result.Read()
                signplateMaxID = CInt(result(0)) + 1
            End While
            signplateCommand.Connection.Close()

            For Each signplate As DataRow In sourceData.Rows
                Dim rowData As DataRow = resultData.NewRow
                ' Values are copied by column position; this works because resultData shares
                ' sourceData's schema.
                For i As Integer = 0 To signplate.ItemArray.Length - 1
                    rowData(i) = signplate(i)
                Next
                rowData("SignpostID") = newID
                rowData("SignplateID") = signplateMaxID
                rowData("InsertFlag") = 1
                resultData.Rows.Add(rowData)
                signplateMaxID += 1
            Next

            ' This select is never filled; the command builder only reads the table schema from it
            ' to build the insert command.
            da.SelectCommand = New SqlCeCommand("select * from signplates", SignRateSQLConnection)
            cb = New SqlCeCommandBuilder(da)
            da.InsertCommand = cb.GetInsertCommand
            da.Update(resultData)
            cb.Dispose()
            da.Dispose()
        Catch ex As Exception
            command.Connection.Close()
            signplateCommand.Connection.Close()
            da.Dispose()
            cb.Dispose()
            LogException(New MobilityException("Error occurred while cloning signpost.", ex, "clsSignpostData", String.Format("CloneSignPlates(oldID = {0}, newID = {1})", oldID, newID)))
            Throw ex
        End Try
    End Sub

#End Region

#Region " Update the Data "
    Public Overrides Sub Save()
        Try
            If Me.DataSet.Tables(TableIndex.Signpost).Rows.Count > 0 Then
                'Need to fix the RoadID FK
                Me.DataSet.Tables(TableIndex.Signpost).Rows(0).EndEdit()

                If Me.DataSet.Tables(TableIndex.Signpost).Rows(0).RowState = DataRowState.Added Then
                    ' RoadNumber must hold a value convertible to Integer here; CType throws on a
                    ' null RoadNumber.
                    Me.daSignpost.InsertCommand.Parameters("@RoadID").Value = GetRoadID(CType(Me.DataSet.Tables(TableIndex.Signpost).Rows(0)("RoadNumber"), Integer))
                ElseIf Me.DataSet.Tables(TableIndex.Signpost).Rows(0).RowState = DataRowState.Modified Then
                    With Me.DataSet.Tables(TableIndex.Signpost).Rows(0)
                        'Need to set the flags for whether a value changed, for web services
                        If (.Item("SignPostTypeID", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SignPostTypeID") Is DBNull.Value) AndAlso (.Item("SignPostTypeID", DataRowVersion.Original) Is .Item("SignPostTypeID")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("SignPostTypeID", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("SignPostTypeID") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("SignPostTypeID", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SignPostTypeID") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateSignPostTypeID") = True
                        ElseIf CInt(.Item("SignPostTypeID", DataRowVersion.Original)) <> CInt(.Item("SignPostTypeID")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateSignPostTypeID") = True
                        End If

                        If (.Item("Milepost", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Milepost") Is DBNull.Value) AndAlso (.Item("Milepost", DataRowVersion.Original) Is .Item("Milepost")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("Milepost", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("Milepost") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("Milepost", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Milepost") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateMilepost") = True
                        ElseIf CType(.Item("Milepost", DataRowVersion.Original), Decimal) <> CType(.Item("Milepost"), Decimal) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateMilepost") = True
                        End If

                        If (.Item("NumberOfPosts", DataRowVersion.Original) Is DBNull.Value OrElse .Item("NumberOfPosts") Is DBNull.Value) AndAlso (.Item("NumberOfPosts", DataRowVersion.Original) Is .Item("NumberOfPosts")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("NumberOfPosts", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("NumberOfPosts") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("NumberOfPosts", DataRowVersion.Original) Is DBNull.Value OrElse .Item("NumberOfPosts") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateNumberOfPosts") = True
                        ElseIf CInt(.Item("NumberOfPosts", DataRowVersion.Original)) <> CInt(.Item("NumberOfPosts")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateNumberOfPosts") = True
                        End If

                        ' Because the file uses Option Compare Text, this String comparison
                        ' ignores case. A change that only alters letter case leaves
                        ' UpdateSideOfRoad unset, while the new value is still written by the
                        ' update command.
                        If (.Item("SideOfRoad", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SideOfRoad") Is DBNull.Value) AndAlso (.Item("SideOfRoad", DataRowVersion.Original) Is .Item("SideOfRoad")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("SideOfRoad", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("SideOfRoad") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("SideOfRoad", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SideOfRoad") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateSideOfRoad") = True
                        ElseIf Not String.Equals(CType(.Item("SideOfRoad", DataRowVersion.Original), String), CType(.Item("SideOfRoad"), String)) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateSideOfRoad") = True
                        End If

                        If (.Item("Offset", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Offset") Is DBNull.Value) AndAlso (.Item("Offset", DataRowVersion.Original) Is .Item("Offset")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("Offset", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("Offset") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("Offset", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Offset") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateOffset") = True
                        ElseIf CType(.Item("Offset", DataRowVersion.Original), Decimal) <> CType(.Item("Offset"), Decimal) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateOffset") = True
                        End If

                        If (.Item("PostLength", DataRowVersion.Original) Is DBNull.Value OrElse .Item("PostLength") Is DBNull.Value) AndAlso (.Item("PostLength", DataRowVersion.Original) Is .Item("PostLength")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("PostLength", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("PostLength") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("PostLength", DataRowVersion.Original) Is DBNull.Value OrElse .Item("PostLength") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdatePostLength") = True
                        ElseIf CInt(.Item("PostLength", DataRowVersion.Original)) <> CInt(.Item("PostLength")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdatePostLength") = True
                        End If

                        If (.Item("SignPostTreatmentTypeID", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SignPostTreatmentTypeID") Is DBNull.Value) AndAlso (.Item("SignPostTreatmentTypeID", DataRowVersion.Original) Is .Item("SignPostTreatmentTypeID")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("SignPostTreatmentTypeID", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("SignPostTreatmentTypeID") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("SignPostTreatmentTypeID", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SignPostTreatmentTypeID") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateSignPostTreatmentTypeID") = True
                        ElseIf CInt(.Item("SignPostTreatmentTypeID", DataRowVersion.Original)) <> CInt(.Item("SignPostTreatmentTypeID")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateSignPostTreatmentTypeID") = True
                        End If

                        If (.Item("InspectionInterval", DataRowVersion.Original) Is DBNull.Value OrElse .Item("InspectionInterval") Is DBNull.Value) AndAlso (.Item("InspectionInterval", DataRowVersion.Original) Is .Item("InspectionInterval")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("InspectionInterval", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("InspectionInterval") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("InspectionInterval", DataRowVersion.Original) Is DBNull.Value OrElse .Item("InspectionInterval") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateInspectionInterval") = True
                        ElseIf CInt(.Item("InspectionInterval", DataRowVersion.Original)) <> CInt(.Item("InspectionInterval")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateInspectionInterval") = True
                        End If

                        If (.Item("ConditionPost", DataRowVersion.Original) Is DBNull.Value OrElse .Item("ConditionPost") Is DBNull.Value) AndAlso (.Item("ConditionPost", DataRowVersion.Original) Is .Item("ConditionPost")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("ConditionPost", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("ConditionPost") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("ConditionPost", DataRowVersion.Original) Is DBNull.Value OrElse .Item("ConditionPost") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateConditionPost") = True
                        ElseIf CInt(.Item("ConditionPost", DataRowVersion.Original)) <> CInt(.Item("ConditionPost")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateConditionPost") = True
                        End If

                        ' CDate comparison counts any time-of-day difference as a change.
                        If (.Item("LastInspection", DataRowVersion.Original) Is DBNull.Value OrElse .Item("LastInspection") Is DBNull.Value) AndAlso (.Item("LastInspection", DataRowVersion.Original) Is .Item("LastInspection")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("LastInspection", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("LastInspection") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("LastInspection", DataRowVersion.Original) Is DBNull.Value OrElse .Item("LastInspection") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateLastInspection") = True
                        ElseIf CDate(.Item("LastInspection", DataRowVersion.Original)) <> CDate(.Item("LastInspection")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateLastInspection") = True
                        End If

                        If (.Item("DateInstalled", DataRowVersion.Original) Is DBNull.Value OrElse .Item("DateInstalled") Is DBNull.Value) AndAlso (.Item("DateInstalled", DataRowVersion.Original) Is .Item("DateInstalled")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("DateInstalled", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("DateInstalled") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("DateInstalled", DataRowVersion.Original) Is DBNull.Value OrElse .Item("DateInstalled") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateDateInstalled") = True
                        ElseIf CDate(.Item("DateInstalled", DataRowVersion.Original)) <> CDate(.Item("DateInstalled")) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateDateInstalled") = True
                        End If

                        If (.Item("X", DataRowVersion.Original) Is DBNull.Value OrElse .Item("X") Is DBNull.Value) AndAlso (.Item("X", DataRowVersion.Original) Is .Item("X")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("X", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("X") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("X", DataRowVersion.Original) Is DBNull.Value OrElse .Item("X") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateX") = True
                        ElseIf CType(.Item("X", DataRowVersion.Original), Decimal) <> CType(.Item("X"), Decimal) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateX") = True
                        End If

                        If (.Item("Y", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Y") Is DBNull.Value) AndAlso (.Item("Y", DataRowVersion.Original) Is .Item("Y")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("Y", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("Y") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("Y", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Y") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateY") = True
                        ElseIf CType(.Item("Y", DataRowVersion.Original), Decimal) <> CType(.Item("Y"), Decimal) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateY") = True
                        End If

                        If (.Item("Z", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Z") Is DBNull.Value) AndAlso (.Item("Z", DataRowVersion.Original) Is .Item("Z")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("Z", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("Z") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("Z", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Z") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateZ") = True
                        ElseIf CType(.Item("Z", DataRowVersion.Original), Decimal) <> CType(.Item("Z"), Decimal) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateZ") = True
                        End If

                        ' Option Compare Text makes this comparison case-insensitive, so a
                        ' case-only edit to SpatialID does not set its change flag.
                        If (.Item("SpatialID", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SpatialID") Is DBNull.Value) AndAlso (.Item("SpatialID", DataRowVersion.Original) Is .Item("SpatialID")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("SpatialID", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("SpatialID") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("SpatialID", DataRowVersion.Original) Is DBNull.Value OrElse .Item("SpatialID") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateSpatialID") = True
                        ElseIf Not String.Equals(CType(.Item("SpatialID", DataRowVersion.Original), String), CType(.Item("SpatialID"), String)) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateSpatialID") = True
                        End If

                        ' This comparison is case-insensitive under Option Compare Text, so a
                        ' case-only edit does not set UpdateDistanceRequirement.
                        If (.Item("DistanceRequirement", DataRowVersion.Original) Is DBNull.Value OrElse .Item("DistanceRequirement") Is DBNull.Value) AndAlso (.Item("DistanceRequirement", DataRowVersion.Original) Is .Item("DistanceRequirement")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("DistanceRequirement", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("DistanceRequirement") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("DistanceRequirement", DataRowVersion.Original) Is DBNull.Value OrElse .Item("DistanceRequirement") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateDistanceRequirement") = True
                        ElseIf Not String.Equals(CType(.Item("DistanceRequirement", DataRowVersion.Original), String), CType(.Item("DistanceRequirement"), String)) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateDistanceRequirement") = True
                        End If

                        ' This comparison is case-insensitive under Option Compare Text, so a
                        ' case-only edit to Comment does not set UpdateComment.
                        If (.Item("Comment", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Comment") Is DBNull.Value) AndAlso (.Item("Comment", DataRowVersion.Original) Is .Item("Comment")) Then
                            ' do nothing in this case.  Their both a null value  
                        ElseIf .Item("Comment", DataRowVersion.Original) Is DBNull.Value AndAlso .Item("Comment") Is DBNull.Value Then
                            ' do nothing, they are both nulls
                        ElseIf .Item("Comment", DataRowVersion.Original) Is DBNull.Value OrElse .Item("Comment") Is DBNull.Value Then
                            ' They are not both nulls, so we need to check for one being null.  If one is null then we know the values are different.
                            .Item("UpdateComment") = True
                        ElseIf Not String.Equals(CType(.Item("Comment", DataRowVersion.Original), String), CType(.Item("Comment"), String)) Then
                            ' Since neither is a null and, they are different we need to set the update flag.
                            .Item("UpdateComment") = True
                        End If

                        ' EndEdit commits the flag assignments made above before the adapter reads
                        ' the row.
                        .EndEdit()
                    End With
                End If
            End If

            'Update the signposts table
            Me.daSignpost.Update(Me.DataSet.Tables(TableIndex.Signpost).Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))

            ' Update the maintenance data
            Maintenance.Save()

            'Update the signposts table, set the delete and inserts again
            Me.daSignpost.Update(Me.DataSet.Tables(TableIndex.Signpost))

            Me.DataSet.Tables(TableIndex.Signpost).AcceptChanges()

            If Me.DataSet.Tables(TableIndex.Signpost).Rows.Count > 0 Then
                ' The feature key is "SI*" followed by the ID; for example, SignpostID 42 gives
                ' "SI*42". After a delete, AcceptChanges removes the row and the previous key is
                ' kept.
                Me._featureKey = String.Concat("SI*", Me.DataSet.Tables(TableIndex.Signpost).Rows(0)("SignpostID").ToString)
            End If

        Catch ex As Exception
            Throw ex

        End Try
    End Sub

    ''' <summary>
    ''' Delete finds the removal date in this order: an existing record with status 3, then a status
    ''' 1 record the user agrees to move, then a new record the user creates, and finally the
    ''' current time. It then soft-deletes the post and all of its plates.
    ''' </summary>
    Public Overrides Sub Delete()
        Dim command As SqlCeCommand
        Try
            Dim hasMaintenance As Boolean = False
            ' Only maintenance rows whose activity number has RemoveFlag set are considered. The
            ' inner Exit For leaves only the code loop; the hasMaintenance check below ends the
            ' outer loop.
            For Each maintenanceRow As DataRow In DataSet.Tables("Maintenance").Rows
                For Each Row As DataRow In DataSet.Tables("MaintenanceActivityNumberCode").Rows
                    If maintenanceRow.Item("MaintenanceActivityNumberID") IsNot DBNull.Value AndAlso CInt(maintenanceRow.Item("MaintenanceActivityNumberID")) = CInt(Row.Item("MaintenanceActivityNumberID")) AndAlso Row.Item("RemoveFlag") IsNot DBNull.Value AndAlso CBool(Row.Item("RemoveFlag")) Then
                        If CInt(maintenanceRow.Item("Status")) = MaintenanceData.StatusType.History Then
                            hasMaintenance = True
                            Me.daSignpost.DeleteCommand.Parameters("@DateRemoved").Value = maintenanceRow.Item("MaintenanceDate")
                            Exit For
                        ElseIf CInt(maintenanceRow.Item("Status")) = MaintenanceData.StatusType.Request Then
                            ' If the user answers No, the search continues with the remaining
                            ' maintenance rows.
                            If MessageBox.Show("The maintenance activity number, " & Row.Item("LocalActivityCode").ToString & ", is a suitable maintenance activity number for delete actions on this inventory." & vbCrLf & "Would you like to move this record from maintenance requests to maintenance history?", "Maintenance record suitable for delete action found", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                Dim mrth As New frmMaintRequestToHistory(Me, maintenanceRow)
                                ' A cancelled dialog goes on as after No.
                                If mrth.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    Me.daSignpost.DeleteCommand.Parameters("@DateRemoved").Value = mrth.DataRow.Item("MaintenanceDate")
                                    ' Save here sends the moved maintenance record and any pending
                                    ' signpost edits before the row is deleted.
                                    Save()
                                    hasMaintenance = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next

                If hasMaintenance Then
                    Exit For
                End If
            Next

            ' A new maintenance record is offered only when at least one activity code allows
            ' removal.
            Dim SuitableCode As Boolean = False
            For Each Row As DataRow In DataSet.Tables("MaintenanceActivityNumberCode").Rows
                If Row.Item("RemoveFlag") IsNot DBNull.Value AndAlso CBool(Row.Item("RemoveFlag")) Then
                    SuitableCode = True
                End If
            Next

            If Not hasMaintenance And SuitableCode Then
                'Add a MAN and request data
                Dim lca As New frmLocalActivityCodeSelector(frmLocalActivityCodeSelector.ActionType.Delete, Me)
                If lca.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The new maintenance row is tied to this signpost through SignPostID.
                    Dim row As DataRow = DataSet.Tables("Maintenance").NewRow
                    row.Item("MaintenanceActivityNumberID") = lca.SelectedMaintenanceActivityNumberID
                    row.Item("SignPostID") = DataSet.Tables(TableIndex.Signpost).Rows(0).Item("SignPostID")
                    DataSet.Tables("Maintenance").Rows.Add(row)
                    Dim mrth As New frmMaintRequestToHistory(Me, row)
                    If mrth.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.daSignpost.DeleteCommand.Parameters("@DateRemoved").Value = mrth.DataRow.Item("MaintenanceDate")
                        Maintenance.Save()
                    Else
                        ' The row is removed again when the history dialog is cancelled, so no
                        ' unsaved request stays in the table.
                        Me.DataSet.Tables("Maintenance").Rows.Remove(row)
                    End If
                End If
            End If

            ' Clear() drops the maintenance rows without marking them Deleted, so the Save below
            ' sends no maintenance deletes for them.
            Me.DataSet.Tables("Maintenance").Clear()

            ' The current time is used only when no maintenance date was assigned to this
            ' parameter.
            If Me.daSignpost.DeleteCommand.Parameters("@DateRemoved").Value Is Nothing Then
                Me.daSignpost.DeleteCommand.Parameters("@DateRemoved").Value = Now
            End If
            ' The ID is read before Delete() because a row marked Deleted throws when its current
            ' values are read. The plate update below needs this value.
            Dim tmp As Integer = CInt(Me.DataSet.Tables(TableIndex.Signpost).Rows(0)("SignPostID"))
            ' Delete() only marks the row. Because fkSignpostSignplate was created with
            ' constraints, its default cascade also marks the loaded plate rows Deleted. Only the
            ' signpost table is sent by Save, so those plate rows are never sent to the database.
            Me.DataSet.Tables(TableIndex.Signpost).Rows(0).Delete()
            Save()

            ' set the delete date for all associated signplates
            command = New SqlCeCommand
            With command
                ' This updates every plate of the post, including plates already removed, giving
                ' them all the signpost's DateRemoved.
                .CommandText = "Update SignPlates Set DateRemoved=@DateRemoved, DeleteFlag = 1 where signpostid = @SignPostID"
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
                .Parameters.Add("@DateRemoved", SqlDbType.DateTime).Value = Me.daSignpost.DeleteCommand.Parameters("@DateRemoved").Value
                .Parameters.Add("@SignPostID", SqlDbType.Int).Value = tmp
            End With
            command.Connection.Open()
            command.ExecuteNonQuery().ToString()
            command.Connection.Close()
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while deleting the signpost dataset.", ex, "clsSignpostData", "Delete()"))
            Throw ex
        Finally
            ' command is Nothing when the failure happened before the plate update was built, so
            ' there is nothing to close.
            If Not command Is Nothing Then
                command.Connection.Close()
                command.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Signplates rows are emptied before the base class runs its clear, so no plate rows remain
    ''' tied to signpost rows through fkSignpostSignplate.
    ''' </summary>
    Public Overrides Sub Clear()
        Try
            DataSet.Tables(TableIndex.Signplates).Clear()
            MyBase.Clear()
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while clearing the signpost dataset.", ex, "clsSignpostData", "Clear()"))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Turns the loaded post into a new, unsaved copy. It keeps every column value except the ID
    ''' and the inspection and install fields, and drops plates and maintenance. The new ID is
    ''' MAX(signpostid)+1; for example, a max of 120 gives 121. An empty Signposts table makes CInt
    ''' throw.
    ''' </summary>
    Public Overrides Sub Clone()
        Dim data As Object()
        Dim id As Integer
        Try
            Me.Maintenance.Clear()
            Me.DataSet.Tables(TableIndex.Signplates).Clear()
            With Me.DataSet.Tables(TableIndex.Signpost)
                data = .Rows(0).ItemArray
                ' The single signpost row can be cleared only because the related plate rows were
                ' already cleared above. A parent row with child rows under the foreign key would
                ' block this.
                .Clear()
                Dim command As New SqlCeCommand
                With command
                    .CommandText = "select max(signpostid) from signposts"
                    .CommandType = CommandType.Text
                    .Connection = SignRateSQLConnection
                End With
                command.Connection.Open()
                Dim result As SqlCeDataReader = command.ExecuteReader()
                While result.Read()
                    id = CInt(result(0)) + 1
                End While
                command.Connection.Close()
                result = Nothing
                command.Dispose()
                ' Index 0 is SignpostID because it is the first column in the signpost select.
                data(0) = id
                .Rows.Add(.NewRow)
                ' The new row stays Added, so Save inserts it rather than updating the source
                ' post. Plates are copied separately by CloneSignPlates.
                .Rows(0).ItemArray = data
                If .Columns.Contains("LastInspection") Then
                    .Rows(0).Item("LastInspection") = DBNull.Value
                End If
                If .Columns.Contains("InspectionInterval") Then
                    .Rows(0).Item("InspectionInterval") = DBNull.Value
                End If
                If .Columns.Contains("DateInstalled") Then
                    .Rows(0).Item("DateInstalled") = DBNull.Value
                End If
            End With
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while cloning the signpost dataset.", ex, "clsSignpostData", "Clone()"))
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Hard-deletes the post at Rows(0). The order is maintenance for each plate, then the post's
    ''' maintenance, then the plates, then the post, so no maintenance or plate row is left pointing
    ''' at a deleted parent. The steps are separate statements with no transaction, so a failure
    ''' part way leaves the earlier deletes in place.
    ''' </summary>
    Public Sub DeleteClone()
        Dim SignPostID As Integer = CInt(DataSet.Tables(TableIndex.Signpost).Rows(0)("SignPostID"))
        RefreshConnection()
        Dim command As New SqlCeCommand()
        command.Connection = SignRateSQLConnection
        command.CommandType = CommandType.Text

        Dim command1 As New SqlCeCommand
        RefreshConnection()
        With command1
            .Connection = SignRateSQLConnection
            .CommandType = CommandType.Text
            .CommandText = "select SignPlateID from signPlates where signpostid = @SignPostID"
            .Parameters.AddWithValue("@SignPostID", SignPostID)
        End With
        Try
            'Need to clear out the signPlates from the signpost
            command.CommandText = "delete from maintenance where SignPlateID = @SignPlateID"
            command1.Connection.Open()
            Dim record As SqlCeDataReader = command1.ExecuteReader()
            While record.Read()
                Dim SignPlateID As Integer = CInt(record(0))
                command.Parameters.Clear()
                command.Parameters.AddWithValue("@SignPlateID", SignPlateID)
                command.Connection.Open()
                command.ExecuteNonQuery()
                command.Connection.Close()
            End While
            command1.Connection.Close()
            record = Nothing
            command1.Dispose()
            command.Parameters.Clear()
            'Need to delete the Signpost maintenance request
            command.CommandText = "delete from maintenance where signPostID = @SignPostID"
            ' This parameter stays on the command for the signplate and signpost deletes that
            ' follow.
            command.Parameters.AddWithValue("@SignPostID", SignPostID)
            command.Connection.Open()
            command.ExecuteNonQuery()
            command.Connection.Close()
            'Need to delete the signplates 
            command.CommandText = "delete from signplates where signpostid=@SignPostID"
            command.Connection.Open()
            command.ExecuteNonQuery()
            command.Connection.Close()
            'Need to delete the signpost
            command.CommandText = "delete from signposts where signpostid = @SignPostID"
            command.Connection.Open()
            command.ExecuteNonQuery()
            command.Connection.Close()
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while cloning the signpost dataset.", ex, "clsSignpostData", "Clone()"))
            Throw ex
        Finally
            If Not command Is Nothing AndAlso Not command.Connection Is Nothing Then
                command.Connection.Close()
            End If
            If Not command1 Is Nothing AndAlso Not command1.Connection Is Nothing Then
                command1.Connection.Close()
            End If
        End Try
    End Sub

#End Region

End Class
