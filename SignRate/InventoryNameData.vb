' Loads and saves a single inventory-name record through a SqlCe data adapter whose four commands
' call stored procedures on the shared SignRateData connection. Construction wires the adapter,
' puts the requested ID on the select command and, in the ID-only constructors, makes sure the
' table holds a row to edit. Save pushes that row through the adapter and then builds the feature
' key from the row's ID, so within this class FeatureKey is only set by a Save.
Option Strict On
Option Explicit On
Imports SignRateClassLib
Imports System.Data
Imports System.Data.SqlServerCe

Public Class InventoryNameData
    Inherits InventoryData

#Region " Private Variables "
    Private _dataSet As DataSet
    Private _featureKey As String
    'Adapters
    Private daInventoryName As New SqlCeDataAdapter
#End Region

#Region " Enumerations "
    ''' <summary>
    ''' Index into DataSet.Tables; InventoryName is 0, the only table every member here reads and
    ''' writes.
    ''' </summary>
    Enum TableIndex
        InventoryName
    End Enum
#End Region

#Region " Constructors "
    Sub New()
        Me.New(0)
    End Sub

    ''' <summary>
    ''' Adds an empty row when the table has none, so a caller always has row 0 to bind and edit,
    ''' the same row Save later reads.
    ''' </summary>
    Sub New(ByVal ID As Integer)
        Me.New(New DataSet, ID)
        Try
            If Me.DataSet.Tables(TableIndex.InventoryName).Rows.Count = 0 Then
                With Me.DataSet.Tables(TableIndex.InventoryName)
                    .Rows.Add(.NewRow)
                End With
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The adapter must be built before InitDataSet, which writes into its select command's
    ''' parameter collection.
    ''' </summary>
    Sub New(ByVal dataSet As DataSet, ByVal ID As Integer)
        Try
            Me._dataSet = dataSet
            InitInventoryNameAdapter()
            InitDataSet(ID)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Overrides/Implements "

    Public Overrides ReadOnly Property DataSet() As DataSet
        Get
            Return Me._dataSet
        End Get
    End Property

    Public Overrides ReadOnly Property FeatureKey() As String
        Get
            Return Me._featureKey
        End Get
    End Property


    Public Overrides Sub Save()
        Try
            ' EndEdit commits any pending edit on row 0 so its RowState is current before Update
            ' chooses which command to run.
            If Me.DataSet.Tables(TableIndex.InventoryName).Rows.Count > 0 Then
                Me.DataSet.Tables(TableIndex.InventoryName).Rows(0).EndEdit()
            End If

            ' Update sends Added rows to the insert procedure, Modified rows to the update
            ' procedure and Deleted rows to the deactivate procedure.
            Me.daInventoryName.Update(Me.DataSet.Tables(TableIndex.InventoryName))

            If Me.DataSet.Tables(TableIndex.InventoryName).Rows.Count > 0 Then
                ' For example, a row whose InventoryNameID is 42 gives the key "II*42".
                Me._featureKey = "II*" & Me.DataSet.Tables(TableIndex.InventoryName).Rows(0)("InventoryNameID").ToString
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region " Private Methods "

    Private Sub InitInventoryNameAdapter()
        Try
            Dim selectItemDetailCmd As New SqlCeCommand
            With selectItemDetailCmd
                .CommandText = "spInventoryNameGet"
                .CommandType = CommandType.StoredProcedure
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With selectItemDetailCmd.Parameters
                .Add("@InventoryNameID", SqlDbType.Int)
            End With
            Me.daInventoryName.SelectCommand = selectItemDetailCmd

            Dim updateItemDetailCmd As New SqlCeCommand
            With updateItemDetailCmd
                .CommandText = "spInventoryNameUpdate"
                .CommandType = CommandType.StoredProcedure
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With updateItemDetailCmd.Parameters
                .Add("@InventoryNameID", SqlDbType.Int, 4, "InventoryNameID")

            End With
            Me.daInventoryName.UpdateCommand = updateItemDetailCmd

            Dim insertItemDetailCmd As New SqlCeCommand
            With insertItemDetailCmd
                .CommandText = "spInventoryNameInsert"
                .CommandType = CommandType.StoredProcedure
                .Connection = SignRateData.SignRateSQLConnection
            End With
            ' The output parameter is mapped to InventoryNameID, so after an insert the ID
            ' produced by the procedure is copied back into the row, where Save reads it for the
            ' feature key.
            With insertItemDetailCmd.Parameters.Add("@InventoryNameID", SqlDbType.Int, 4, "InventoryNameID")

                .Direction = ParameterDirection.Output
            End With

            Me.daInventoryName.InsertCommand = insertItemDetailCmd

            Dim deactivateItemDetailCmd As New SqlCeCommand
            With deactivateItemDetailCmd
                .CommandText = "spInventoryNameDeactivate"
                .CommandType = CommandType.StoredProcedure
                .Connection = SignRateData.SignRateSQLConnection
            End With
            With deactivateItemDetailCmd.Parameters.Add("@InventoryNameID", SqlDbType.Int)
                .SourceColumn = "InventoryNameID"

            End With
            Me.daInventoryName.DeleteCommand = deactivateItemDetailCmd
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub InitDataSet(ByVal ID As Integer)
        Try
            ' Only the select parameter is set here; no query runs, so the table's contents are
            ' whatever the supplied dataset already holds.
            Me.daInventoryName.SelectCommand.Parameters("@InventoryNameID").Value = ID

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

End Class
