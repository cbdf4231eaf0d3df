' Loads one reference point node and its road reference points from the SignRate SQL CE connection
' into a DataSet, with the two tables linked by a relation. Every constructor goes through
' New(dataset, id), which builds both select adapters, then has InitDataSet set the node ID
' parameter, fill both tables, relate them and make the node ID auto-increment. The single-ID
' constructor then either adds a blank reference point row when the node was not found or sets the
' feature key from the loaded row. The adapters have only select commands and Save does nothing,
' so changes to the DataSet are not written back here.
Imports System.Data.SqlServerCe

''' <summary>
''' Provides interface between the reference point table and other software objects.
''' </summary>
''' <remarks></remarks>
Public Class RefPointsData
    Inherits InventoryData

    ''' <summary>
    ''' Values serve both as table names, through ToString when filling, and as positional indexes
    ''' into DataSet.Tables, so ReferencePoint must stay 0 and RoadReferencePoint 1 to match the
    ''' fill order.
    ''' </summary>
    Public Enum TableIndex

        ReferencePoint
        RoadReferencePoint
    End Enum
    ''' <summary>
    ''' Members follow the first eight columns of the road reference point query in order; the x, y,
    ''' z and spatialID columns that the query also returns have no member.
    ''' </summary>
    Public Enum RoadRefPtColumns
        ReferencePtNodeID
        RoadNumber
        OldRoadNumber
        Milepost
        RoadName
        DirectionAhead
        DirectionBack
        Priority
    End Enum


    Private _daRefPoint As New SqlCeDataAdapter
    Private _daRoadRefPoint As New SqlCeDataAdapter
    Private _dsRefPoint As New DataSet
    ''' <summary>
    ''' Stays Nothing when the requested node is not found; otherwise it is "RP*" followed by the
    ''' node ID, e.g. "RP*42" for node 42.
    ''' </summary>
    Private _featureKey As String
    Private Enum enmParameters
        ReturnValue
        RPNodeID

    End Enum

    Private _referencePointID As Integer

    Public ReadOnly Property RefPtDataAdapter() As SqlCeDataAdapter
        Get
            Return _daRefPoint
        End Get
    End Property

    Public ReadOnly Property RoadDataAdapter() As SqlCeDataAdapter
        Get
            Return _daRoadRefPoint
        End Get
    End Property

    Public Overrides ReadOnly Property DataSet() As DataSet
        Get
            Return _dsRefPoint
        End Get
    End Property

    Public Overrides ReadOnly Property FeatureKey() As String
        Get
            Return _featureKey
        End Get
    End Property

    '*******************************************************************************************************************************************************************

    Public Sub New()
        ' Node 0 is looked up like any other ID; when no such row exists, the chained constructor
        ' adds an empty row so the caller still gets a reference point row to edit.
        Me.New(0)
    End Sub
    Public Sub New(ByVal ReferencePointNodeID As Integer)
        Me.New(New DataSet, ReferencePointNodeID)
        Try
            ' Index 0 is the ReferencePoint table only because the delegated constructor filled it
            ' first into a new DataSet. A blank row added here takes its ReferencePointNodeID from
            ' the auto-increment set up in InitDataSet.
            If Me.DataSet.Tables(TableIndex.ReferencePoint).Rows.Count = 0 Then
                With Me.DataSet.Tables(TableIndex.ReferencePoint)
                    .Rows.Add(.NewRow())
                End With
            Else
                _featureKey = "RP*" + Me.DataSet.Tables(TableIndex.ReferencePoint).Rows(0).Item("ReferencePointNodeID").ToString
            End If
        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while adding a new row to the empty reference points datatable.", ex, "clsRefPointsData", String.Format("New(ReferencePointNodeID = {0})", ReferencePointNodeID)))
            ' The error is logged before being rethrown, so the caller still sees the failure.
            Throw ex
        End Try
    End Sub

    '*******************************************************************************************************************************************************************

    Public Sub New(ByVal dataset As DataSet, ByVal referencePointNodeID As Integer)
        ' The given DataSet is stored as-is, so the caller's own object receives the filled tables
        ' and the relation.
        _dsRefPoint = dataset
        _referencePointID = referencePointNodeID
        ' Order matters: both adapters need their select commands before InitDataSet sets
        ' parameters on them and fills.
        Try : InitRefPtAdapter()
            InitRoadRefPtAdapter()
            InitDataSet(referencePointNodeID)
        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while initializing new reference points data class.", ex, "clsRefPointsData", String.Format("New(dataset, referencePointNodeID = {0})", referencePointNodeID)))
            Throw ex
        End Try
    End Sub

    '*******************************************************************************************************************************************************************

    Private Sub InitRefPtAdapter()
        Try
            Dim cmd As New SqlCeCommand

            With cmd
                .CommandText = "select ReferencePointNodeID, NodeName from ReferencePointNode WHERE ReferencePointNodeID = @RefPtNodeID"
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                .Connection = SignRateClassLib.SignRateData.SignRateSQLConnection
            End With

            With cmd.Parameters
                ' The parameter value is left unset here; InitDataSet assigns it before filling.
                .Add("@RefPtNodeID", SqlDbType.Int)
            End With

            _daRefPoint.SelectCommand = cmd

        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while initializing the reference points data adapter.", ex, "clsRefPointsData", "InitRefPtAdapter()"))
            ' Failures here are logged and shown in a message box but not rethrown, so
            ' construction goes on to InitDataSet.
            MsgBox(ex.ToString)
        End Try
    End Sub

    '******************************************************************************************************************************************************************

    Private Sub InitRoadRefPtAdapter()
        Try
            Dim cmd As New SqlCeCommand
            With cmd
                ' Takes the road number from RoadMaster through RoadID and returns it twice, so
                ' OldRoadNumber starts equal to RoadNumber. Road points with no matching
                ' RoadMaster row are left out, and rows come back ordered by Priority.
                .CommandText = "select r.ReferencePointNodeID,rm.RoadNumber,rm.RoadNumber as OldRoadNumber,r.Milepost,r.RoadName,DirectionAhead,DirectionBack,Priority,x,y,z,spatialID FROM RoadReferencePointNode r, RoadMaster RM WHERE rm.RoadID = r.RoadID and r.ReferencePointNodeID = @RefPtNodeID ORDER BY r.Priority "
                .CommandTimeout = 0
                .CommandType = CommandType.Text
                .Connection = SignRateClassLib.SignRateData.SignRateSQLConnection
            End With
            With cmd.Parameters
                .Add("@RefPtNodeID", SqlDbType.Int)
            End With
            _daRoadRefPoint.SelectCommand = cmd
        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while initializing the road reference points data adapter.", ex, "clsRefPointsData", "InitRoadRefPtAdapter()"))
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub InitDataSet(ByVal ID As Integer)
        Try
            ' Both queries get the same node ID, so one table holds the node and the other its
            ' road points.
            _daRefPoint.SelectCommand.Parameters("@RefPtNodeID").Value = ID
            _daRoadRefPoint.SelectCommand.Parameters("@RefPtNodeID").Value = ID

            _daRefPoint.Fill(DataSet, TableIndex.ReferencePoint.ToString)
            ' Filling by name creates "ReferencePoint" and "RoadReferencePoint" on first use. The
            ' relation added next has constraints enabled, which puts a unique constraint on the
            ' parent ReferencePointNodeID and a foreign key on the child column.
            _daRoadRefPoint.Fill(DataSet, TableIndex.RoadReferencePoint.ToString)
            'Create the relationship between the ref point table and road reference points table
            DataSet.Relations.Add("fkRefPtNodeRoad", DataSet.Tables(TableIndex.ReferencePoint).Columns("ReferencePointNodeID"), DataSet.Tables(TableIndex.RoadReferencePoint).Columns("ReferencePointNodeID"), True)

            ' With seed 0 and step -1, a table filled with no rows gives its first new row the ID
            ' 0 and later ones -1, -2 and so on.
            With Me.DataSet.Tables(TableIndex.ReferencePoint).Columns("ReferencePointNodeID")
                .AutoIncrement = True
                .AutoIncrementSeed = 0
                .AutoIncrementStep = -1
            End With

        Catch ex As Exception
            SignRateClassLib.SignRateData.LogException(New SignRateClassLib.MobilityException("Error occurred while initializing the reference point dataset.", ex, "clsRefPointsData", String.Format("InitDataSet(ID = {0})", ID)))
            Throw ex
        End Try
    End Sub

    Public Overrides Sub Save()
        ' No-op: nothing in the DataSet is saved to the database.
        Return
    End Sub
End Class
