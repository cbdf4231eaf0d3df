' Loads one sign plate row, its lookup lists and its maintenance records from the handheld SQL CE
' database into a DataSet, and writes changes back through one data adapter. The constructors
' build the adapter's commands first and then fill the tables, so table positions follow the
' TableIndex order. Save records which columns changed in per-column Update flags, sends inserts
' and updates, lets the maintenance data save, and then sends deletions. A deletion only stamps
' DateRemoved and DeleteFlag and does not remove the database row. Clone turns the loaded plate
' into a new unsaved copy, and Delete may first record a removal maintenance entry through dialogs
' before marking the plate deleted.
Option Compare Text
Option Explicit On
Option Strict On

Imports SignRateClassLib
Imports System.Data.SqlServerCe

''' <summary>
''' Inherits MaintenanceInventoryData and overrides its DataSet, FeatureKey, Maintenance, Save,
''' Clone and Delete members. The code treats row 0 of the signplate table as the plate it works on.
''' </summary>
Public Class SignplateData
    Inherits MaintenanceInventoryData

#Region " Class Variables "
    ''' <summary>
    ''' Contains the signplate and related data tables.
    ''' </summary>
    Private _dataSet As DataSet

    ''' <summary>
    ''' Nothing until Save runs with a plate row present; then it holds "SP*" followed by the plate
    ''' ID, e.g. ID 1234 gives SP*1234.
    ''' </summary>
    Private _featureKey As String

    Private daSignplate As New SqlCeDataAdapter
    ''' <summary>
    ''' Created with the sign-plate inventory type. The constructor subscribes to its
    ''' DateInstalledChange event, and InitDataSet, Save and Delete use it to fill and save the
    ''' maintenance tables inside the same DataSet.
    ''' </summary>
    Private _maintenance As New MaintenanceData(MaintenanceData.InventoryType.SignPlates)
    ''' <summary>
    ''' Read only by the one-argument constructor, which writes it into the blank row it adds.
    ''' </summary>
    Private _signpostID As Integer
#End Region

#Region " Properties "

    ''' <summary>
    ''' The signplate dataset.
    ''' </summary>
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
#End Region

#Region " Events "
    ''' <summary>
    ''' Raised by DateInstalledChange with this instance as the first argument, relaying the
    ''' installation-date change reported by the maintenance data.
    ''' </summary>
    Public Event SignPlateDateInstalledChange(ByVal SignPlate As SignplateData, ByVal MaintenanceActivityNumber As String, ByVal NewDateInstalled As Date)
#End Region

#Region " Enumerations "
    ''' <summary>
    ''' Used to index the classes datasets consistently throughout the class.
    ''' </summary>
    Public Enum TableIndex
        ''' <summary>
        ''' These positions assume the signplate table is filled first and the five lookup tables
        ''' next in this order, which is the fill order in InitDataSet; the maintenance tables
        ''' filled afterwards come after them. The lookup tables are also named after these members,
        ''' e.g. TableIndex.SignColor.ToString gives "SignColor". The positions only hold if the
        ''' DataSet given to the constructor had no tables.
        ''' </summary>
        Signplate = 0
        SignPlateType = 1
        SignColor = 2
        SignSize = 3
        PlateMaterial = 4
        SheetingMaterial = 5
    End Enum

    ''' <summary>
    ''' Chooses how SetColumnHasChanged compares the original and current values; Dbl values are
    ''' compared as Decimal.
    ''' </summary>
    Private Enum DataType
        [Int]
        Dbl
        [Str]
        [Bool]
        [DateTime]
    End Enum

#End Region

#Region " Constructors "

    ''' <summary>
    ''' ReadOnly constructor
    ''' </summary>
    Public Sub New(ByVal signpostID As Integer)
        ' Loads with ID 0 and then appends a blank row. The signpost ID is written to row 0, so it
        ' lands on the new row only when the fill returned no plate rows. Because InitDataSet has
        ' already made SignplateID auto-increment, the new row receives the next seeded ID as it
        ' is created.
        Me.New(signpostID, 0)

        Try
            Dim dt As DataTable = Me.DataSet.Tables(TableIndex.Signplate)
            dt.Rows.Add(dt.NewRow)
            dt.Rows(0).Item("SignpostID") = _signpostID

        Catch ex As Exception
            ' Logs the failure and rethrows, so callers still see the exception. The constructors,
            ' InitSignplateAdapter, InitDataSet, Save and Clone follow the same log-then-rethrow
            ' pattern, while Delete rethrows without logging.
            SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while adding a new row to the empty signplate datatable.", _
                ex, "clsSignplateData", String.Format("New(signpostID = {0})", signpostID)))
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Replace the xml file constructor
    ''' </summary>
    Public Sub New(ByVal signpostID As Integer, ByVal ID As Integer)
        ' Starts from a new empty DataSet, so the table positions in TableIndex hold.
        Me.New(New DataSet, signpostID, ID)
    End Sub

    Public Sub New(ByVal dataSet As DataSet, ByVal signpostID As Integer, ByVal ID As Integer)
        _signpostID = signpostID

        Try
            ' The caller's DataSet is used as is, and every table filled below is added to it.
            _dataSet = dataSet
            ' The adapter must be built first, because InitDataSet sets the select command's
            ' parameter and fills through it.
            InitSignplateAdapter()
            InitDataSet(ID)

            ' Attached after loading, so maintenance date changes are relayed as
            ' SignPlateDateInstalledChange through DateInstalledChange.
            AddHandler _maintenance.DateInstalledChange, AddressOf DateInstalledChange

        Catch ex As Exception
            SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while initializing new signplate class.", _
                ex, "clsSignplateData", String.Format("New(dataset, signpostID = {0}, ID = {1})", signpostID, ID)))
            Throw ex
        End Try

    End Sub
#End Region

#Region " Page Bound "

    ''' <summary>
    ''' Initializes the signplate data adapter.
    ''' </summary>
    Private Sub InitSignplateAdapter()
        ' Builds the four commands once per instance; all of them use the SignRate SQL CE
        ' connection held by SignRateData.
        Try
            'Create the signplate select command.
            Dim signplateSelectCommand As New SqlCeCommand
            With signplateSelectCommand
                ' Reads one plate by its key, including the Update* flag columns that Save sets
                ' and the update command writes back.
                .CommandText = "SELECT SignPlateID,SignPostID,SignPlateTypeID,SignColorTypeID,PlateMaterialTypeID" _
                    & ",SheetingMaterialTypeID,SerialNumber,MountPosition,Height,Orientation,SignPlateBarCode" _
                    & ",LegendDetail,SignPlateSize,ConditionPlate,ConditionVisibility,ConditionReflectivity" _
                    & ",ConditionOverall,DateInstalled,DateRemoved,Comment,Score1,Score2,Score3,IsControlSign" _
                    & ",UpdateSignColorTypeID,UpdatePlateMaterialTypeID,UpdateSheetingMaterialTypeID" _
                    & ",UpdateSerialNumber,UpdateMountPosition,UpdateHeight,UpdateOrientation,UpdateSignPlateBarCode" _
                    & ",UpdateLegendDetail,UpdateSignPlateSize,UpdateConditionPlate,UpdateConditionVisibility" _
                    & ",UpdateConditionReflectivity,UpdateConditionOverall,UpdateDateInstalled,UpdateComment,UpdateScore1,UpdateScore2,UpdateScore3,UpdateIsControlSign" _
                    & " FROM Signplates" _
                    & " WHERE SignplateID = @SignplateID"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
            End With
            ' No source column is mapped here; InitDataSet assigns the value directly before
            ' filling.
            signplateSelectCommand.Parameters.Add("@SignplateID", SqlDbType.Int)
            daSignplate.SelectCommand = signplateSelectCommand

            'Create the signplate update command
            Dim signplateUpdateCommand As New SqlCeCommand
            With signplateUpdateCommand
                ' Writes every data column and every Update* flag, keyed on the plate ID, and sets
                ' UpdateFlag to 1 on each update. The flag values come from the row after
                ' SetColumnHasChanged has run in Save.
                .CommandText = "UPDATE Signplates SET SignPlateID = @SignPlateID,SignPostID = @SignPostID,SignPlateTypeID = @SignPlateTypeID,SignColorTypeID = @SignColorTypeID,PlateMaterialTypeID = @PlateMaterialTypeID" _
                    & ",SheetingMaterialTypeID = @SheetingMaterialTypeID,SerialNumber = @SerialNumber,MountPosition = @MountPosition,Height = @Height,Orientation = @Orientation,SignPlateBarCode = @SignPlateBarCode" _
                    & ",LegendDetail = @LegendDetail,SignPlateSize = @SignPlateSize,ConditionPlate = @ConditionPlate,ConditionVisibility = @ConditionVisibility,ConditionReflectivity = @ConditionReflectivity" _
                    & ",ConditionOverall = @ConditionOverall,DateInstalled = @DateInstalled,DateRemoved = @DateRemoved,Comment = @comment" _
                    & ",score1=@Score1,score2=@Score2,score3=@Score3" _
                    & ",isControlSign=@isControlSign" _
                    & ",UpdateSignColorTypeID=@UpdateSignColorTypeID,UpdatePlateMaterialTypeID=@UpdatePlateMaterialTypeID,UpdateSheetingMaterialTypeID=@UpdateSheetingMaterialTypeID" _
                    & ",UpdateSerialNumber=@UpdateSerialNumber,UpdateMountPosition=@UpdateMountPosition,UpdateHeight=@UpdateHeight,UpdateOrientation=@UpdateOrientation,UpdateSignPlateBarCode=@UpdateSignPlateBarCode" _
                    & ",UpdateLegendDetail=@UpdateLegendDetail,UpdateSignPlateSize=@UpdateSignPlateSize,UpdateConditionPlate=@UpdateConditionPlate,UpdateConditionVisibility=@UpdateConditionVisibility" _
                    & ",UpdateConditionReflectivity=@UpdateConditionReflectivity,UpdateConditionOverall=@UpdateConditionOverall,UpdateDateInstalled=@UpdateDateInstalled,UpdateComment=@UpdateComment,UpdateScore1=@UpdateScore1,UpdateScore2=@UpdateScore2,UpdateScore3=@UpdateScore3,UpdateIsControlSign=@UpdateIsControlSign,UpdateFlag=1 WHERE" _
                    & vbTab & "SignplateID = @SignplateID"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With signplateUpdateCommand.Parameters
                ' Each parameter takes its value from the row column named last when the adapter
                ' updates a row.
                .Add("@SignplateID", SqlDbType.Int, 4, "SignplateID")
                .Add("@SignPostID", SqlDbType.Int, 4, "SignPostID")
                .Add("@SignPlateTypeID", SqlDbType.Int, 4, "SignPlateTypeID")
                .Add("@SignColorTypeID", SqlDbType.Int, 4, "SignColorTypeID")
                .Add("@PlateMaterialTypeID", SqlDbType.Int, 4, "PlateMaterialTypeID")
                .Add("@SheetingMaterialTypeID", SqlDbType.Int, 4, "SheetingMaterialTypeID")
                .Add("@SerialNumber", SqlDbType.NVarChar, 25, "SerialNumber")
                .Add("@MountPosition", SqlDbType.NVarChar, 3, "MountPosition")
                .Add("@Height", SqlDbType.SmallInt, 2, "Height")
                .Add("@Orientation", SqlDbType.NVarChar, 5, "Orientation")
                .Add("@SignPlateBarCode", SqlDbType.NVarChar, 25, "SignPlateBarCode")
                .Add("@LegendDetail", SqlDbType.NVarChar, 75, "LegendDetail")
                .Add("@SignPlateSize", SqlDbType.NVarChar, 20, "SignPlateSize")
                .Add("@ConditionPlate", SqlDbType.TinyInt, 1, "ConditionPlate")
                .Add("@ConditionVisibility", SqlDbType.TinyInt, 1, "ConditionVisibility")
                .Add("@ConditionReflectivity", SqlDbType.TinyInt, 1, "ConditionReflectivity")
                .Add("@ConditionOverall", SqlDbType.TinyInt, 1, "ConditionOverall")
                .Add("@DateInstalled", SqlDbType.DateTime, 8, "DateInstalled")
                .Add("@DateRemoved", SqlDbType.DateTime, 8, "DateRemoved")
                .Add("@UpdateSignColorTypeID", SqlDbType.Bit, 1, "UpdateSignColorTypeID")
                .Add("@UpdatePlateMaterialTypeID", SqlDbType.Bit, 1, "UpdatePlateMaterialTypeID")
                .Add("@UpdateSheetingMaterialTypeID", SqlDbType.Bit, 1, "UpdateSheetingMaterialTypeID")
                .Add("@UpdateSerialNumber", SqlDbType.Bit, 1, "UpdateSerialNumber")
                .Add("@UpdateMountPosition", SqlDbType.Bit, 1, "UpdateMountPosition")
                .Add("@UpdateHeight", SqlDbType.Bit, 1, "UpdateHeight")
                .Add("@UpdateOrientation", SqlDbType.Bit, 1, "UpdateOrientation")
                .Add("@UpdateSignPlateBarCode", SqlDbType.Bit, 1, "UpdateSignPlateBarCode")
                .Add("@UpdateLegendDetail", SqlDbType.Bit, 1, "UpdateLegendDetail")
                .Add("@UpdateSignPlateSize", SqlDbType.Bit, 1, "UpdateSignPlateSize")
                .Add("@UpdateConditionPlate", SqlDbType.Bit, 1, "UpdateConditionPlate")
                .Add("@UpdateConditionVisibility", SqlDbType.Bit, 1, "UpdateConditionVisibility")
                .Add("@UpdateConditionReflectivity", SqlDbType.Bit, 1, "UpdateConditionReflectivity")
                .Add("@UpdateConditionOverall", SqlDbType.Bit, 1, "UpdateConditionOverall")
                .Add("@UpdateDateInstalled", SqlDbType.Bit, 1, "UpdateDateInstalled")
                .Add("@Comment", SqlDbType.NVarChar, 255, "Comment")
                .Add("@UpdateComment", SqlDbType.Bit, 1, "UpdateComment")
                .Add("@Score1", SqlDbType.Decimal, 9, "Score1")
                .Add("@UpdateScore1", SqlDbType.Bit, 1, "UpdateScore1")
                .Add("@Score2", SqlDbType.Decimal, 9, "Score2")
                .Add("@UpdateScore2", SqlDbType.Bit, 1, "UpdateScore2")
                .Add("@Score3", SqlDbType.Decimal, 9, "Score3")
                .Add("@UpdateScore3", SqlDbType.Bit, 1, "UpdateScore3")
                .Add("@IsControlSign", SqlDbType.Bit, 1, "IsControlSign")
                .Add("@UpdateIsControlSign", SqlDbType.Bit, 1, "UpdateIsControlSign")
            End With
            daSignplate.UpdateCommand = signplateUpdateCommand

            'Create the signplate insert command.
            Dim signplateInsertCommand As New SqlCeCommand
            With signplateInsertCommand
                ' Inserts the plate with InsertFlag fixed at 1. The Update* flag columns are not
                ' written here, so a newly added row's flags are not sent.
                .CommandText = "Insert Signplates (SignPlateID,SignPostID,SignPlateTypeID,SignColorTypeID,PlateMaterialTypeID" _
                    & ",SheetingMaterialTypeID,SerialNumber,MountPosition,Height,Orientation,SignPlateBarCode" _
                    & ",LegendDetail,SignPlateSize,ConditionPlate,ConditionVisibility,ConditionReflectivity" _
                    & ",ConditionOverall,DateInstalled,DateRemoved,Comment,Score1,Score2,Score3,IsControlSign,InsertFlag)" _
                    & "VALUES(@SignplateID,@SignPostID,@SignPlateTypeID,@SignColorTypeID,@PlateMaterialTypeID" _
                    & ",@SheetingMaterialTypeID,@SerialNumber,@MountPosition,@Height,@Orientation,@SignPlateBarCode" _
                    & ",@LegendDetail,@SignPlateSize,@ConditionPlate,@ConditionVisibility,@ConditionReflectivity" _
                    & ",@ConditionOverall,@DateInstalled,@DateRemoved,@Comment,@Score1,@Score2,@Score3,@IsControlSign,1)"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                ' Lets output parameter values and any returned row be copied back into the
                ' inserted DataRow.
                .UpdatedRowSource = UpdateRowSource.Both
            End With
            With signplateInsertCommand.Parameters
                .Add("@SignplateID", SqlDbType.Int, 4, "SignplateID")
                .Add("@SignPostID", SqlDbType.Int, 4, "SignPostID")
                .Add("@SignPlateTypeID", SqlDbType.Int, 4, "SignPlateTypeID")
                .Add("@SignColorTypeID", SqlDbType.Int, 4, "SignColorTypeID")
                .Add("@PlateMaterialTypeID", SqlDbType.Int, 4, "PlateMaterialTypeID")
                .Add("@SheetingMaterialTypeID", SqlDbType.Int, 4, "SheetingMaterialTypeID")
                .Add("@SerialNumber", SqlDbType.NVarChar, 25, "SerialNumber")
                .Add("@MountPosition", SqlDbType.NVarChar, 3, "MountPosition")
                .Add("@Height", SqlDbType.SmallInt, 2, "Height")
                .Add("@Orientation", SqlDbType.NVarChar, 5, "Orientation")
                .Add("@SignPlateBarCode", SqlDbType.NVarChar, 25, "SignPlateBarCode")
                .Add("@LegendDetail", SqlDbType.NVarChar, 75, "LegendDetail")
                .Add("@SignPlateSize", SqlDbType.NVarChar, 20, "SignPlateSize")
                .Add("@ConditionPlate", SqlDbType.TinyInt, 1, "ConditionPlate")
                .Add("@ConditionVisibility", SqlDbType.TinyInt, 1, "ConditionVisibility")
                .Add("@ConditionReflectivity", SqlDbType.TinyInt, 1, "ConditionReflectivity")
                .Add("@ConditionOverall", SqlDbType.TinyInt, 1, "ConditionOverall")
                .Add("@DateInstalled", SqlDbType.DateTime, 8, "DateInstalled")
                .Add("@DateRemoved", SqlDbType.DateTime, 8, "DateRemoved")
                .Add("@Comment", SqlDbType.NVarChar, 255, "Comment")
                .Add("@Score1", SqlDbType.Decimal, 9, "Score1")
                .Add("@Score2", SqlDbType.Decimal, 9, "Score2")
                .Add("@Score3", SqlDbType.Decimal, 9, "Score3")
                .Add("@IsControlSign", SqlDbType.Bit, 1, "IsControlSign")
            End With
            daSignplate.InsertCommand = signplateInsertCommand

            'Create the signplate delete command.
            Dim signplateDeleteCommand As New SqlCeCommand
            With signplateDeleteCommand
                ' Deleting is a soft delete: the database row stays and only gets a DateRemoved
                ' value and DeleteFlag 1.
                .CommandText = "Update SignPlates Set DateRemoved=@DateRemoved, DeleteFlag=1 where SignPlateID = @SignPlateID"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With signplateDeleteCommand.Parameters
                ' The key is taken from the deleted row itself.
                .Add("@SignplateID", SqlDbType.Int).SourceColumn = "SignplateID"
                ' No source column is mapped, so every row this command deletes gets the same
                ' value, the one Delete sets (or Now as a fallback).
                .Add("@DateRemoved", SqlDbType.DateTime)
            End With
            daSignplate.DeleteCommand = signplateDeleteCommand

        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error occurred while initializing the signplate data adapter.", ex, "clsSignplateData", "InitSignplateAdapter()"))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Initializes the signplate dataset.
    ''' </summary>
    ''' <param name="ID">Signplate ID</param>
    Private Sub InitDataSet(ByVal ID As Integer)
        Try
            'Populate Signplate
            daSignplate.SelectCommand.Parameters("@SignplateID").Value = ID
            ' The signplate table is filled first, so it takes position TableIndex.Signplate; it
            ' is named after the SignPlates inventory type.
            daSignplate.Fill(Me.DataSet, MaintenanceData.InventoryType.SignPlates.ToString)

            'Populate Signplate look up tables.
            Dim cmd As New SqlCeCommand
            With cmd
                ' Each lookup keeps only entries with no inactive date or one still in the future,
                ' plus the entry this plate already uses, so an existing plate still shows a type
                ' that has since been retired. Rows without a SortOrder sort as 255: sort orders
                ' 3, none and 10 come out as 3, 10, then the unsorted entry.
                .CommandText = "SELECT SignPlateTypeID,Legend,SignCode,SignSizeTypeID,SignColorTypeID,PlateMaterialTypeID,SheetingMaterialTypeID FROM SignPlateType" _
                    & " WHERE ( (Inactivedate Is Null) Or (Inactivedate > Getdate() ) or (signPlateTypeID IN (Select signplateTypeid from signplates where signplateid = @signPlateID)))" _
                    & " ORDER BY isnull(SortOrder, 255), Legend"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                ' Each lookup command gets its own parameter, set to the same plate ID used for
                ' the main fill.
                .Parameters.AddWithValue("@SignPlateID", ID)
            End With
            Dim da As New SqlCeDataAdapter(cmd)
            ' Fill creates a table under the enum member's name and appends it to the DataSet, so
            ' the order of these fills must match TableIndex.
            da.Fill(Me.DataSet, TableIndex.SignPlateType.ToString)

            cmd = New SqlCeCommand
            With cmd
                .CommandText = "SELECT SignColorTypeID, [Description], SignColorTypeCode FROM SignColorType" _
                    & " WHERE ( (Inactivedate Is Null) Or (Inactivedate > Getdate()) or (SignColorTypeID IN (Select SignColorTypeID from signplates where signplateid = @signPlateID)))" _
                    & " ORDER BY isnull(SortOrder, 255), [Description]"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                .Parameters.AddWithValue("@SignPlateID", ID)
            End With
            da = New SqlCeDataAdapter(cmd)
            da.Fill(Me.DataSet, TableIndex.SignColor.ToString)

            cmd = New SqlCeCommand
            With cmd
                ' Sizes bring only their ID and code into the DataSet, even though they are sorted
                ' by Description.
                .CommandText = "SELECT SignSizeTypeID,  SignSizeTypeCode FROM SignSizeType" _
                    & " WHERE ((Inactivedate Is Null) Or (Inactivedate > Getdate()) or (SignSizeTypeID IN (Select SignSizeTypeID from signplates where signplateid = @signPlateID)))" _
                    & " ORDER BY isnull(SortOrder, 255), [Description]"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                .Parameters.AddWithValue("@SignPlateID", ID)
            End With
            da = New SqlCeDataAdapter(cmd)
            da.Fill(Me.DataSet, TableIndex.SignSize.ToString)

            cmd = New SqlCeCommand
            With cmd
                .CommandText = "SELECT PlateMaterialTypeID, [Description] FROM PlateMaterialType" _
                    & " WHERE ((Inactivedate Is Null) Or (Inactivedate > Getdate()) or (PlateMaterialTypeID IN (Select PlateMaterialTypeID from signplates where signplateid = @signPlateID)))" _
                    & " ORDER BY isnull(SortOrder, 255), [Description]"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                .Parameters.AddWithValue("@SignPlateID", ID)
            End With
            da = New SqlCeDataAdapter(cmd)
            da.Fill(Me.DataSet, TableIndex.PlateMaterial.ToString)

            cmd = New SqlCeCommand
            With cmd
                ' ExpectedLife is loaded with the sheeting materials, in addition to the ID and
                ' description.
                .CommandText = "SELECT SheetingMaterialTypeID, [Description] ,ExpectedLife FROM SheetingMaterialType" _
                    & " WHERE ((Inactivedate Is Null) Or (Inactivedate > Getdate()) or (SheetingMaterialTypeID IN (Select SheetingMaterialTypeID from signplates where signplateid = @signPlateID)))" _
                    & " ORDER BY isnull(SortOrder, 255), [Description]"
                .CommandType = CommandType.Text
                .Connection = SignRateData.SignRateSQLConnection
                .Parameters.AddWithValue("@SignPlateID", ID)
            End With
            da = New SqlCeDataAdapter(cmd)
            da.Fill(Me.DataSet, TableIndex.SheetingMaterial.ToString)

            'Populate Maintenance
            Me.Maintenance.Fill(Me.DataSet, Me.DataSet.Tables(TableIndex.Signplate).Columns("SignplateID"), ID)

            'Set column info.
            With Me.DataSet.Tables("Signplates").Columns("SignplateID")
                ' Set after filling, so loaded rows keep their database IDs. Rows created later
                ' get IDs counting up from the seed, e.g. seed 500 gives 500, then 501.
                .AutoIncrement = True
                .AutoIncrementSeed = SignRateData.GetSeed("Signplates", "SignplateID")
                .AutoIncrementStep = 1
            End With

        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error occurred while initializing the signplate dataset.", ex, "clsSignplateData", String.Format("InitDataSet(ID = {0})", ID)))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sets the updateColumnName flag to True when the column's current value differs from its
    ''' Original version. That covers null to value, value to null, or two non-null values that
    ''' compare unequal under the given DataType. It never resets a flag to False, so a flag already
    ''' True stays True. The row must have an Original version, which is why Save only calls it for
    ''' Modified rows. Example: Height originally null and now 72 sets UpdateHeight; Height 5 before
    ''' and after leaves the flag as it was.
    ''' </summary>
    Private Sub SetColumnHasChanged(ByVal row As System.Data.DataRow, ByVal columnName As String, ByVal updateColumnName As String, ByVal t As DataType)
        With row
            Select Case t
                Case DataType.Int
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                            OrElse (Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso (.Item(columnName) Is DBNull.Value)) _
                            OrElse ((Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                                    AndAlso Not (CType(.Item(columnName, DataRowVersion.Original), Integer) = CType(.Item(columnName), Integer))) Then

                        .Item(updateColumnName) = True
                    End If
                Case DataType.Dbl
                    ' Score values are compared as Decimal, so 2.50 and 2.5 are equal and leave
                    ' the flag alone.
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                            OrElse (Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso (.Item(columnName) Is DBNull.Value)) _
                            OrElse ((Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                                    AndAlso Not (CType(.Item(columnName, DataRowVersion.Original), Decimal) = CType(.Item(columnName), Decimal))) Then

                        .Item(updateColumnName) = True
                    End If
                Case DataType.Str
                    ' String.Equals compares ordinally and is not affected by Option Compare Text.
                    ' A change of letter case alone, such as "abc" to "ABC", therefore counts as a
                    ' change.
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                            OrElse (Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso (.Item(columnName) Is DBNull.Value)) _
                            OrElse ((Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                                    AndAlso Not String.Equals(CType(.Item(columnName, DataRowVersion.Original), String), CType(.Item(columnName), String))) Then

                        .Item(updateColumnName) = True
                    End If
                Case DataType.Bool
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                            OrElse (Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso (.Item(columnName) Is DBNull.Value)) _
                            OrElse ((Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                                    AndAlso Not (CType(.Item(columnName, DataRowVersion.Original), Boolean) = CType(.Item(columnName), Boolean))) Then

                        .Item(updateColumnName) = True
                    End If
                Case DataType.DateTime
                    ' Date comparison includes the time of day, so a changed time on the same day
                    ' sets the flag.
                    If (.Item(columnName, DataRowVersion.Original) Is DBNull.Value AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                            OrElse (Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso (.Item(columnName) Is DBNull.Value)) _
                            OrElse ((Not (.Item(columnName, DataRowVersion.Original) Is DBNull.Value) AndAlso Not (.Item(columnName) Is DBNull.Value)) _
                                    AndAlso Not (CType(.Item(columnName, DataRowVersion.Original), Date) = CType(.Item(columnName), Date))) Then

                        .Item(updateColumnName) = True
                    End If
            End Select
        End With
    End Sub


    ''' <summary>
    ''' Saves the signplate data.
    ''' </summary>
    Public Overrides Sub Save()

        Try
            'Save signplate data.  Make sure that the current record is care has ended on any data entry that
            'may be in progress.
            If DataSet.Tables(TableIndex.Signplate).Rows.Count > 0 Then Me.DataSet.Tables(TableIndex.Signplate).Rows(0).EndEdit()

            ' Only a Modified row 0 gets flags. An Added row has no Original version to compare
            ' against, and other rows in the table are not examined.
            If DataSet.Tables(TableIndex.Signplate).Rows.Count > 0 AndAlso DataSet.Tables(TableIndex.Signplate).Rows(0).RowState = DataRowState.Modified Then
                Dim row As DataRow = DataSet.Tables(TableIndex.Signplate).Rows(0)
                SetColumnHasChanged(row, "SignColorTypeID", "UpdateSignColorTypeID", DataType.Int)
                SetColumnHasChanged(row, "PlateMaterialTypeID", "UpdatePlateMaterialTypeID", DataType.Int)
                SetColumnHasChanged(row, "SheetingMaterialTypeID", "UpdateSheetingMaterialTypeID", DataType.Int)
                SetColumnHasChanged(row, "SerialNumber", "UpdateSerialNumber", DataType.Str)
                SetColumnHasChanged(row, "MountPosition", "UpdateMountPosition", DataType.Str)
                SetColumnHasChanged(row, "Height", "UpdateHeight", DataType.Int)
                SetColumnHasChanged(row, "Orientation", "UpdateOrientation", DataType.Str)
                SetColumnHasChanged(row, "SignPlateBarCode", "UpdateSignPlateBarCode", DataType.Str)
                SetColumnHasChanged(row, "LegendDetail", "UpdateLegendDetail", DataType.Str)
                SetColumnHasChanged(row, "SignPlateSize", "UpdateSignPlateSize", DataType.Str)
                SetColumnHasChanged(row, "ConditionPlate", "UpdateConditionPlate", DataType.Int)
                SetColumnHasChanged(row, "ConditionVisibility", "UpdateConditionVisibility", DataType.Int)
                SetColumnHasChanged(row, "ConditionReflectivity", "UpdateConditionReflectivity", DataType.Int)
                SetColumnHasChanged(row, "ConditionOverall", "UpdateConditionOverall", DataType.Int)
                SetColumnHasChanged(row, "DateInstalled", "UpdateDateInstalled", DataType.DateTime)
                SetColumnHasChanged(row, "Comment", "UpdateComment", DataType.Str)
                SetColumnHasChanged(row, "Score1", "UpdateScore1", DataType.Dbl)
                SetColumnHasChanged(row, "Score2", "UpdateScore2", DataType.Dbl)
                SetColumnHasChanged(row, "Score3", "UpdateScore3", DataType.Dbl)
                SetColumnHasChanged(row, "IsControlSign", "UpdateIsControlSign", DataType.Bool)
                row.EndEdit()
            End If

            'Do Adds then update.
            daSignplate.Update(Me.DataSet.Tables(TableIndex.Signplate).Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent))

            ' Runs after plate inserts and updates are sent and before plate deletions. The first
            ' Update passes only Added and ModifiedCurrent rows, so deleted rows are held back. By
            ' default the adapter accepts each row it writes, so the Update below then only finds
            ' the deleted rows still pending.
            Me.Maintenance.Save()

            'Do Deletes
            daSignplate.Update(Me.DataSet.Tables(TableIndex.Signplate))

            'Mark data as saved
            Me.DataSet.Tables(TableIndex.Signplate).AcceptChanges()

            'set feature key
            If Me.DataSet.Tables(TableIndex.Signplate).Rows.Count > 0 Then
                ' After AcceptChanges a deleted row has left the table. After a delete, Rows.Count
                ' is 0 and the key keeps its previous value; otherwise the key is "SP*" plus the
                ' ID.
                _featureKey = "SP*" & Me.DataSet.Tables(TableIndex.Signplate).Rows(0).Item("SignplateID").ToString
            End If

        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error occurred while saving the signplate dataset.", ex, "clsSignplateData", "Save()"))
            Throw ex
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Turns the loaded plate into a new, unsaved copy. The base Clone runs first, then row 0's
    ''' values are copied into a fresh row with a new ID and the plate-specific fields blanked.
    ''' Type, color, materials, size, legend, dates and comment are kept. A table with no rows fails
    ''' at Rows(0), and the error is logged and rethrown.
    ''' </summary>
    Public Overrides Sub Clone()
        Try
            MyBase.Clone()

            Dim Rows() As Object
            With Me.DataSet.Tables(TableIndex.Signplate)
                'Copy ItemArray from the cloned item
                Rows = .Rows(0).ItemArray

                'Clear dataset and add new row
                .Clear()
                ' Clear removes the old row without marking it Deleted, so Save will not send a
                ' delete for the source plate. The new row is Added, so Save inserts it.
                .Rows.Add(.NewRow)

                'Insert ItemArray into the cloned item
                .Rows(0).ItemArray = Rows

                'Setup new record
                If .Columns.Contains("SignPlateID") Then .Rows(0).Item("SignPlateID") = SignRateData.GetSeed("SignPlates", "SignPlateID")
                ' Copying the ItemArray also copied the source plate's ID over the auto-increment
                ' value, which is why the ID is replaced from GetSeed just above. Each field below
                ' is cleared only if the table has that column.
                If .Columns.Contains("SerialNumber") Then .Rows(0).Item("SerialNumber") = System.DBNull.Value
                If .Columns.Contains("MountPosition") Then .Rows(0).Item("MountPosition") = System.DBNull.Value
                If .Columns.Contains("Height") Then .Rows(0).Item("Height") = System.DBNull.Value
                If .Columns.Contains("Orientation") Then .Rows(0).Item("Orientation") = System.DBNull.Value
                If .Columns.Contains("SignPlateBarCode") Then .Rows(0).Item("SignPlateBarCode") = System.DBNull.Value
                If .Columns.Contains("ConditionPlate") Then .Rows(0).Item("ConditionPlate") = System.DBNull.Value
                If .Columns.Contains("ConditionVisibility") Then .Rows(0).Item("ConditionVisibility") = System.DBNull.Value
                If .Columns.Contains("ConditionReflectivity") Then .Rows(0).Item("ConditionReflectivity") = System.DBNull.Value
                If .Columns.Contains("ConditionOverall") Then .Rows(0).Item("ConditionOverall") = System.DBNull.Value
                ' The insert command writes a literal 1 to InsertFlag, so this value stays only in
                ' the DataSet copy.
                If .Columns.Contains("InsertFlag") Then .Rows(0).Item("InsertFlag") = -1
                If .Columns.Contains("Score1") Then .Rows(0).Item("Score1") = DBNull.Value
                If .Columns.Contains("Score2") Then .Rows(0).Item("Score2") = DBNull.Value
                If .Columns.Contains("Score3") Then .Rows(0).Item("Score3") = DBNull.Value
                If .Columns.Contains("IsControlSign") Then .Rows(0).Item("IsControlSign") = DBNull.Value

            End With

        Catch ex As Exception
            SignRateData.LogException(New MobilityException("Error occurred while cloning the signplate.", ex, "clsSignPlateData", "Clone()"))
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Updates the date installed in the signplate datatable.  Used for XMl file storage in the handheld.
    ''' </summary>
    Public Sub DateInstalledChange(ByVal MaintenanceActivityNumber As String, ByVal NewDateInstalled As Date)
        ' Relays the maintenance data's DateInstalledChange, adding this instance as the first
        ' argument so handlers know which plate changed.
        RaiseEvent SignPlateDateInstalledChange(Me, MaintenanceActivityNumber, NewDateInstalled)
    End Sub

    ''' <summary>
    ''' Marking a sign plate for deletion requires support for maintenance requests.
    ''' Since the code needs to be used repeatedly, all the code was moved to a private
    ''' subroutine.
    ''' </summary>
    Public Overrides Sub Delete()
        ' First looks for an existing maintenance entry whose activity code carries the
        ' RemoveFlag, and failing that offers to create one. It then clears the maintenance rows
        ' in memory and soft-deletes the plate through Save. Errors are rethrown without logging.
        Try

            'Determine if the maintenace table contains an item in the list of "Delete" maintenace activity numbers.
            'If there is, force the log in the maintenace request table.
            'and the status was 1 (request)
            'Loop through the maintenance  table asking if the activity # should be placed into the request.
            'Because MM doesn't inventory signs, all the entries in the maintenance table can be added to the request.
            Dim MaintenanceMade As Boolean = False
            ' The outer loop runs over the plate's maintenance rows and the inner loop over
            ' activity codes. A match needs the same activity number ID and a RemoveFlag that is
            ' non-null and True. Exit For only leaves the inner loop, so MaintenanceMade is
            ' checked after it to stop the outer loop too.
            For Each rMaint As DataRow In DataSet.Tables("Maintenance").Rows
                For Each rMainActNum As DataRow In DataSet.Tables("MaintenanceActivityNumberCode").Rows
                    If (rMaint.Item("MaintenanceActivityNumberID") IsNot System.DBNull.Value) AndAlso _
                            (CType(rMaint.Item("MaintenanceActivityNumberID"), Integer) = _
                            CType(rMainActNum.Item("MaintenanceActivityNumberID"), Integer)) AndAlso _
                            ((rMainActNum.Item("RemoveFlag") IsNot System.DBNull.Value) AndAlso _
                            CType(rMainActNum.Item("RemoveFlag"), Boolean)) Then

                        ' A matching History entry counts without a prompt. A matching Request
                        ' entry counts only after the user answers Yes and the dialog returns OK.
                        ' Any other status lets the search go on.
                        If (CType(rMaint.Item("Status"), Integer) = MaintenanceData.StatusType.History) Then
                            'Sign has been selected to move from in the warehouse & ready for repair to inactive
                            'No user prompt required, move to inactive
                            MaintenanceMade = True
                            Exit For
                        ElseIf (CType(rMaint.Item("Status"), Integer) = MaintenanceData.StatusType.Request) Then
                            'Sign has been previously selected to be removed.
                            'If the user hasn't keyed in the date installed,
                            'prompt the collector to key in date installed before sending to history.
                            If (MessageBox.Show(String.Format("The maintenance activity number, {0}, is a suitable maintenance activity number for delete actions on this inventory." & vbNewLine & _
                                                              "Would you like to move this record from maintenance requests to maintenance history?", _
                                                              rMainActNum.Item("LocalActivityCode")),
                                                              "Maintenance record suitable for delete action found", _
                                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then

                                'Display maintenance pop up where the sign is being returned to service from dark or warehouse
                                Dim frm As New frmMaintRequestToHistory(Me, rMaint)
                                ' Saves the plate and the moved maintenance record before the
                                ' plate row is deleted. A cancelled dialog goes on as after No.
                                If frm.ShowDialog() = DialogResult.OK Then
                                    Me.Save()
                                    MaintenanceMade = True

                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next
                'Stop iteration thorugh maintenance records if a record has been created.
                If MaintenanceMade Then Exit For
            Next

            'Did the user mark a record for deletion?
            'If the user marked the record for delete, ask for the local activity code, look
            'at the Remove Flag.  Otherwise, delete the record.
            Dim SuitableCode As Boolean = False
            ' SuitableCode checks every activity code in the table, not only those on this plate's
            ' maintenance rows, so one flagged code anywhere is enough to offer the selector.
            For Each rMainActNum As DataRow In Me.DataSet.Tables("MaintenanceActivityNumberCode").Rows
                If (rMainActNum.Item("RemoveFlag") IsNot System.DBNull.Value) AndAlso _
                            (CType(rMainActNum.Item("RemoveFlag"), Boolean)) Then

                    'At least one local code has been marked for delete action on this sign
                    SuitableCode = True
                End If
            Next

            ' The selector is offered only when no removal entry was found or made above, a
            ' flagged code exists and a plate row is present.
            If ((Not MaintenanceMade) And (SuitableCode) And (Me.DataSet.Tables(TableIndex.Signplate).Rows.Count > 0)) Then
                Dim frmLCodeSelector As New frmLocalActivityCodeSelector(frmLocalActivityCodeSelector.ActionType.Delete, Me)
                If (frmLCodeSelector.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    ' The new maintenance row is linked to the plate through the SignPlateID in
                    ' row 0 of the maintenance data's parent inventory table.
                    Dim rMaint As DataRow = Me.DataSet.Tables("Maintenance").NewRow
                    rMaint.Item("MaintenanceActivityNumberID") = frmLCodeSelector.SelectedMaintenanceActivityNumberID
                    rMaint.Item("SignPlateID") = Me.DataSet.Tables(Maintenance.ParentInventoryTableName).Rows(0).Item("SignPlateID")
                    Me.DataSet.Tables("Maintenance").Rows.Add(rMaint)

                    'Display maintenance pop up where the sign is being returned to service from dark or warehouse
                    Dim frmM2H As New frmMaintRequestToHistory(Me, rMaint)
                    Dim dlgResult = frmM2H.ShowDialog()
                    If dlgResult <> DialogResult.OK Then
                        ' Cancelling the history dialog removes the new row again, so nothing is
                        ' saved for it and the DateRemoved parameter is left as it was.
                        Me.DataSet.Tables("Maintenance").Rows.Remove(rMaint)
                    Else
                        ' The dialog's MaintenanceDate becomes the DateRemoved that the delete
                        ' command sends. The new entry is saved before the maintenance rows are
                        ' cleared.
                        Me.daSignplate.DeleteCommand.Parameters("@DateRemoved").Value = frmM2H.DataRow("MaintenanceDate")
                        Me.Maintenance.Save()
                    End If
                End If

            End If

            'Delete the maintenance for the sign
            Me.DataSet.Tables("Maintenance").Clear()

            'If the delete command does not have a value for "@DateRemoved", use current date/time.
            If (daSignplate.DeleteCommand.Parameters("@DateRemoved").Value Is Nothing) Then
                ' Clearing the maintenance table just above drops its rows without marking them
                ' Deleted. This fallback applies only while the parameter has never been set on
                ' this instance; a date set by an earlier Delete call is reused.
                Me.daSignplate.DeleteCommand.Parameters("@DateRemoved").Value = Now
            End If

            'Delete the sign plate record from the inventory.
            If Me.DataSet.Tables(TableIndex.Signplate).Rows.Count > 0 Then
                ' Marks row 0 Deleted; Save's second Update then sends the soft-delete command,
                ' and AcceptChanges removes the row from the table. With no plate row, nothing is
                ' deleted and Save is not called.
                Me.DataSet.Tables(TableIndex.Signplate).Rows(0).Delete()
                Me.Save()
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region


End Class
