' Gives shared, process-wide access to a local SqlServerCe database of roads and reference points,
' and to user preferences kept in My.Settings. The static constructor builds one shared
' connection, which the query methods open and close around each command and RefreshConnection
' replaces. GetSingleRoad loads every road row at the reference point nodes of one road into a
' cached DataSet. GetRoadname and GetLocation read only that cache, so a load for the same road
' number must come first; the Slow variants do that load for the caller. ValidateUser seeds the
' feature-type list, sort, filter and GIS view from settings.
Imports System.Data.SqlServerCe
Imports System.Data.OleDb
Imports System.Windows.Forms


Public Class SignRateData

    ''' <summary>
    ''' The one connection every query uses. GetRoadID and GetSeed call Open on it, so it must be
    ''' closed when they are entered.
    ''' </summary>
    Private Shared _signRateSQLConnection As SqlCeConnection
    ''' <summary>
    ''' Cache filled by GetSingleRoad, holding a single table. Its columns are RoadNumber, RoadName,
    ''' Milepost, DirectionAhead, DirectionBack, Priority, NodeName, ReferencePointNodeID and
    ''' LegCount in that order, and the ItemArray indexes in GetRoadname and GetLocation depend on
    ''' that order.
    ''' </summary>
    Private Shared _singleRoad As New DataSet
    ''' <summary>
    ''' Codes separated by '*', for example "RP*SI*RL" as set by ValidateUser; AddFeatureType and
    ''' RemoveFeatureType edit it.
    ''' </summary>
    Private Shared _featureTypeList As String
    Private Shared _roadFilter As String
    Private Shared _roadSort As Integer
    ''' <summary>
    ''' Last result of GetRoadname; GetLocation compares crossing road names against it so the
    ''' current road is not used as the suffix.
    ''' </summary>
    Private Shared _roadName As String
    Private Shared _listVisible As Boolean
    Private Shared _gisView As GISView

    Public Enum GISView
        DecimalDegrees = 1
        DegreesMinutesSeconds = 2
        StatePlaneCoordinates = 3
    End Enum

    ''' <summary>
    ''' Returns AdminUnitLicenseID from the first row of _ApplicationProperties, or Nothing when the
    ''' table is empty or the query throws. Fill opens the shared connection itself when it is
    ''' closed and closes it again afterwards.
    ''' </summary>
    Public Shared ReadOnly Property AdminUnitLicenseID() As Object
        Get
            Dim licenseID As Object = Nothing
            Dim applicationAdminUnitLicenseID As New SqlCeCommand("select AdminUnitLicenseID from _ApplicationProperties")
            applicationAdminUnitLicenseID.Connection = SignRateSQLConnection
            applicationAdminUnitLicenseID.CommandType = CommandType.Text
            Dim applicationAdminUnitLicenseIDTable As New DataTable
            Dim applicationAdminUnitLicenseIDAdapter As New SqlCeDataAdapter(applicationAdminUnitLicenseID)

            Try
                applicationAdminUnitLicenseIDAdapter.Fill(applicationAdminUnitLicenseIDTable)
                If applicationAdminUnitLicenseIDTable.Rows.Count > 0 Then
                    licenseID = applicationAdminUnitLicenseIDTable.Rows(0)("AdminUnitLicenseID")
                End If
            Catch ex As Exception
                licenseID = Nothing
            End Try

            Return licenseID
        End Get
    End Property

    Public Enum InventoryViewIndex
        Roadlog = 0
        ReferencePoint = 1
        Sign = 2
    End Enum

    ''' <summary>
    ''' Always goes through GetRoadnameSlow, so every call reloads the cache with a database query.
    ''' </summary>
    Public Shared Function GetCurrentRoadname(ByVal roadNumber As Integer, ByVal milepost As Single) As String
        Return GetRoadnameSlow(roadNumber, milepost)
    End Function

    Public Shared ReadOnly Property SignRateSQLConnection() As SqlCeConnection
        Get
            Return _signRateSQLConnection
        End Get
    End Property

    Public Shared ReadOnly Property SignRateConnection() As OleDbConnection
        Get
            Return Nothing
        End Get
    End Property

    Public Shared Property FeatureTypeList() As String
        Get
            Return _featureTypeList
        End Get
        Set(ByVal value As String)
            _featureTypeList = value
        End Set
    End Property


    Public Shared Property RoadSort() As Integer
        Get
            Return _roadSort
        End Get
        Set(ByVal value As Integer)
            _roadSort = value
        End Set
    End Property

    Public Shared Property RoadFilter() As String
        Get
            Return _roadFilter
        End Get
        Set(ByVal value As String)
            _roadFilter = value
        End Set
    End Property

    Public Shared ReadOnly Property ConnectionString() As String
        Get
            ' Formats the DataSource setting into an OLE DB connection string.
            Return String.Format("Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};User Id=admin;Password=;", DataSource)
        End Get
    End Property

    Public Shared ReadOnly Property SQLConnectionString() As String
        Get
            ' The database file is looked for under the current user's application-data folder, in
            ' SignRate\SignRate.sdf.
            Dim appFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Return String.Format("Data Source={0}\SignRate\SignRate.sdf;Persist Security Info=False;", appFolder)
        End Get
    End Property

    Public Shared Property DataSource() As String
        Get
            Return My.Settings.DataSource
        End Get
        Set(ByVal value As String)
            ' Saving straight away makes the new value persist across runs without a separate save
            ' call.
            My.Settings.DataSource = value
            My.Settings.Save()
        End Set
    End Property

    Public Shared Property ListVisible() As Boolean
        Get
            Return _listVisible
        End Get
        Set(ByVal value As Boolean)
            _listVisible = value
        End Set
    End Property

    Public Shared ReadOnly Property GIS_View() As GISView
        Get
            Return _gisView
        End Get
    End Property

    ''' <summary>
    ''' Runs once, before any shared member is first used. Rethrowing here surfaces as a
    ''' TypeInitializationException, after which the class cannot be used for the rest of the
    ''' process.
    ''' </summary>
    Shared Sub New()
        Try
            _signRateSQLConnection = New SqlCeConnection(SQLConnectionString)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the roadid matched for RoadNumber, or 0 when no row matches. If several rows share
    ''' the number, the last one read wins.
    ''' </summary>
    Public Shared Function GetRoadID(ByVal RoadNumber As Integer) As Integer

        Dim Command As New SqlCeCommand
        With Command
            .Connection = SignRateSQLConnection
            .CommandText = "select roadid from roadmaster where roadnumber=@roadnumber"
            .CommandType = CommandType.Text
            .Parameters.AddWithValue("@roadnumber", RoadNumber)
        End With
        GetRoadID = 0
        Command.Connection.Open()
        Dim sqlDR As SqlCeDataReader
        sqlDR = Command.ExecuteReader()

        While sqlDR.Read()
            GetRoadID = sqlDR(0)
        End While

        Command.Connection.Close()

    End Function

    ''' <summary>
    ''' Returns the next key for a table as the column maximum plus one. For example, a maximum of
    ''' 41 gives 42, and an empty table gives DBNull, so 0 + 1 = 1. An aggregate query without GROUP
    ''' BY returns exactly one row, so count ends at 1.
    ''' </summary>
    Public Shared Function GetSeed(ByVal tableName As String, _
                                   ByVal keyName As String _
                                  ) As Long

        Dim Command As New SqlCeCommand
        With Command
            .Connection = SignRateSQLConnection
            ' Identifiers cannot be passed as parameters, so the names are wrapped in brackets
            ' with any ']' doubled.
            .CommandText = "select max([" & keyName.Replace("]", "]]") & "]) from [" & tableName.Replace("]", "]]") & "]"
            .CommandType = CommandType.Text
        End With
        Dim count As Long = 0
        Dim maxID As Long = 0
        Command.Connection.Open()
        Dim sqlDR As SqlCeDataReader
        sqlDR = Command.ExecuteReader()
        While sqlDR.Read()
            If sqlDR(0) Is DBNull.Value Then
                maxID = 0
            Else
                maxID = System.Convert.ToInt64(sqlDR(0))
            End If
            count = count + 1
        End While

        Command.Connection.Close()

        Return maxID + count

    End Function

    ''' <summary>
    ''' Fills the cache with every road row at any reference point node that lies on the given road,
    ''' so crossing roads at shared nodes are included. On failure the error is shown, and the cache
    ''' may be left empty or only partly filled.
    ''' </summary>
    Public Shared Sub GetSingleRoad(ByVal roadNumber As Integer)
        Try
            Dim myDataAdapter As New SqlCeDataAdapter
            Dim singleRoadSQL As New SqlCeCommand
            Dim singleRoadSQLRMparam As New SqlCeParameter
            With singleRoadSQL
                .CommandText = _
                        "select	" & _
                                "RM.RoadNumber," & _
                                "RN.RoadName," & _
                                "RN.Milepost," & _
                                "RN.DirectionAhead," & _
                                "RN.DirectionBack," & _
                                "RN.Priority," & _
                                "N.NodeName," & _
                                "RN.ReferencePointNodeID," & _
                                "0 as LegCount " & _
                        "from	" & _
                                "ReferencePointNode N," & _
                                "RoadReferencePointNode RN," & _
                                "RoadMaster RM " & _
                         "where	" & _
                                "RN.RoadID = RM.RoadID and" & _
                                " N.ReferencePointNodeID = RN.ReferencePointNodeID and" & _
                                " RN.ReferencePointNodeID in" & _
                                    " (select RN2.ReferencePointNodeID" & _
                                        " from RoadReferencePointNode RN2," & _
                                             " RoadMaster RM2" & _
                                        " where RN2.RoadID = RM2.RoadID and RM2.RoadNumber = @roadnumber)" & _
                         " "
                .CommandType = CommandType.Text
                .Connection = SignRateSQLConnection
            End With
            singleRoadSQL.Parameters.Add("@roadnumber", SqlDbType.Int)
            myDataAdapter.SelectCommand = singleRoadSQL
            ' Clear removes rows but keeps the table and its schema, so the Fill below repopulates
            ' the same Tables(0).
            _singleRoad.Clear()
            singleRoadSQL.Parameters("@roadnumber").Value = roadNumber
            myDataAdapter.Fill(_singleRoad)

            ' LegCount becomes the number of cached rows at this row's node, i.e. how many roads
            ' meet there. For example, a node shared by roads 5 and 12 gives 2 on both rows, and
            ' GetLocation treats a count above 1 as an intersection.
            For Each ReferencePointNodeRow As DataRow In _singleRoad.Tables(0).Rows
                Dim ReferencePointNodeLegs = From DataRow In _singleRoad.Tables(0) _
                                 Where DataRow.Field(Of Integer)("ReferencePointNodeID") = CInt(ReferencePointNodeRow("ReferencePointNodeID")) _
                                 Select DataRow("ReferencePointNodeID")
                ReferencePointNodeRow("LegCount") = ReferencePointNodeLegs.Count
            Next
            myDataAdapter.Dispose()
            singleRoadSQL.Dispose()
        Catch ex As Exception
            LogException(New MobilityException("Unable to retrieve a road from the database.", ex, _
                                       "clsMobilityData", _
                                       String.Format("GetSingleRoad(roadNumber = {0})", roadNumber) _
                                      ))
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Picks this road's row with the greatest milepost not beyond the given one. With rows at 0.0
    ''' and 3.2 and milepost 2.5, the 0.0 row's name is returned. It reads only the cache and also
    ''' stores the name in _roadName for GetLocation.
    ''' </summary>
    Public Shared Function GetRoadname(ByVal roadNumber As Integer, ByVal milepost As Single) As String

        Dim RoadNameRows() As DataRow
        Dim Sort As String = "Milepost DESC"
        Dim FilterExpr As String = "Milepost <= " & milepost & " and RoadNumber = " & roadNumber

        Try
            RoadNameRows = _singleRoad.Tables(0).Select(FilterExpr, Sort)
            If RoadNameRows.GetLength(0) > 0 Then
                _roadName = RoadNameRows(0).ItemArray(1).ToString
            Else
                _roadName = "ROAD NAME UNAVAILABLE"
            End If
        Catch ex As Exception
            ' On failure _roadName keeps its previous value, and that value is what gets returned.
            LogException(New MobilityException("Unable to retrieve roadname from the database.", ex, _
                                       "clsMobilityData", _
                                       String.Format("GetRoadname(roadNumber = {0}, milepost = {1})", roadNumber, milepost), _
                                       String.Format("RoadName = {0}", _roadName) _
                                      ))
        End Try
        Return _roadName
    End Function


    Public Shared Function GetRoadnameSlow(ByVal roadNumber As Integer, ByVal milepost As Single) As String
        ' Leaves the cache holding this road, so GetLocation can follow for the same road number.
        GetSingleRoad(roadNumber)
        Return GetRoadname(roadNumber, milepost)
    End Function

    ''' <summary>
    ''' Describes a milepost relative to the nearest reference point on the road that has a name or
    ''' is shared with another road, for example "264 ft. North of " plus a crossing road. It relies
    ''' on both the cache and _roadName, so GetRoadname must run first for the same road, as
    ''' GetLocationSlow does.
    ''' </summary>
    Public Shared Function GetLocation(ByVal roadNumber As Integer, ByVal milepost As Single) As String

        Dim MileOffset As Single
        Dim LocationString As String
        Dim RoadNameRows() As DataRow
        Dim Sort As String
        Dim FilterExpr As String
        Dim looparrayIndex As Integer
        Dim dist As Single = 1000
        Dim mp As Single
        Dim RoadLoc As String = ""
        Dim Location As String
        Dim suffix As String = ""
        Dim directionAhead As String = Nothing
        Dim directionBack As String = Nothing
        Dim NodeID As Integer = 0
        Dim MpLegCount As Integer

        Sort = "Priority ASC"
        FilterExpr = "RoadNumber = " & roadNumber
        Try
            RoadNameRows = _singleRoad.Tables(0).Select(FilterExpr, Sort)
            ' Rows are visited in ascending Priority. Only nodes with a name, or where more than
            ' one road meets, are candidates, and the closest one's node, offset and directions
            ' are kept.
            For looparrayIndex = 0 To RoadNameRows.GetUpperBound(0)
                mp = CType(RoadNameRows(looparrayIndex).ItemArray(2), Single)
                RoadLoc = RoadNameRows(looparrayIndex).ItemArray(6).ToString
                MpLegCount = RoadNameRows(looparrayIndex).ItemArray(8)
                ' Using <= means a later row in Priority order wins a tie. dist starts at 1000, so
                ' if nothing matches, NodeID stays 0 and MileOffset stays 0.
                If (Math.Abs(mp - milepost) <= dist) And _
                    (RoadLoc <> "" Or MpLegCount > 1) Then
                    dist = Math.Abs(mp - milepost)
                    ' The offset is signed: positive means the milepost lies past the node and
                    ' selects DirectionAhead below, negative selects DirectionBack.
                    MileOffset = milepost - mp
                    NodeID = CType(RoadNameRows(looparrayIndex).ItemArray(7), Integer)
                    directionAhead = RoadNameRows(looparrayIndex).ItemArray(3).ToString
                    directionBack = RoadNameRows(looparrayIndex).ItemArray(4).ToString
                End If
            Next

            ' Distance text: 0 gives none, and under 0.1 mile is shown in feet (0.05 mi gives 264
            ' ft.). Otherwise it is shown in miles to three decimals, so a search with no
            ' candidate shows the starting 1000 miles.
            Select Case dist
                Case 0
                    LocationString = ""
                Case Is < 0.1F
                    LocationString = (FormatNumber(dist * 5280, 0)).ToString & " ft. "
                Case Else
                    LocationString = ((FormatNumber(dist, 3)).ToString & " mi. ")
            End Select

            ' An offset of 0 gives "at". Otherwise the node's direction code is spelled out, and
            ' unknown or empty codes fall back to "after" or "before".
            Select Case MileOffset
                Case 0
                    LocationString += "at "

                Case Is > 0
                    Select Case directionAhead
                        Case "N"
                            LocationString += "North of "
                        Case "NE"
                            LocationString += "NE of "
                        Case "E"
                            LocationString += "East of "
                        Case "SE"
                            LocationString += "SE of "
                        Case "S"
                            LocationString += "South of "
                        Case "SW"
                            LocationString += "SW of "
                        Case "W"
                            LocationString += "West of "
                        Case "NW"
                            LocationString += "NW of "
                        Case Else
                            LocationString += "after "
                    End Select
                Case Else
                    Select Case directionBack
                        Case "N"
                            LocationString += "North of "
                        Case "NE"
                            LocationString += "NE of "
                        Case "E"
                            LocationString += "East of "
                        Case "SE"
                            LocationString += "SE of "
                        Case "S"
                            LocationString += "South of "
                        Case "SW"
                            LocationString += "SW of "
                        Case "W"
                            LocationString += "West of "
                        Case "NW"
                            LocationString += "NW of "
                        Case Else
                            LocationString += "before "
                    End Select
            End Select

            'Find the secondary intersecting roads (if any)

            Sort = "Priority desc"
            ' Takes all cached rows at the chosen node, highest Priority first. The last name in
            ' that order that differs from _roadName becomes the suffix, so the lowest-priority
            ' other road wins; with no other road, the node name is used.
            FilterExpr = "ReferencePointNodeID = " & NodeID
            RoadNameRows = _singleRoad.Tables(0).Select(FilterExpr, Sort)
            If RoadNameRows.GetLength(0) > 0 Then
                RoadLoc = RoadNameRows(0).ItemArray(6).ToString
                For looparrayIndex = 0 To RoadNameRows.GetUpperBound(0)
                    Location = RoadNameRows(looparrayIndex).ItemArray(1).ToString
                    If Location <> _roadName Then
                        suffix = Location
                    End If
                Next
                If suffix = "" Then
                    suffix = RoadLoc
                End If
                LocationString = LocationString & suffix
            Else
                ' When the node has no rows, the distance and direction text built above is
                ' replaced entirely.
                LocationString = "LOCATION UNAVAILABLE"
            End If

            Return LocationString
        Catch ex As Exception

            ' After the error is shown, the function ends without a Return, so the caller receives
            ' Nothing.
            MessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK)

        End Try
    End Function

    Public Shared Function GetLocationSlow(ByVal roadNumber As Integer, ByVal milepost As Single) As String
        ' Reloads the cache and sets _roadName, both of which GetLocation reads.
        GetRoadnameSlow(roadNumber, milepost)
        Return GetLocation(roadNumber, milepost)
    End Function


    Public Shared Function UpdateUserProfile() As Boolean
        ' Stores the current sort and filter in settings and saves them.
        My.Settings.Sort = RoadSort.ToString
        My.Settings.Filter = RoadFilter
        My.Settings.Save()
    End Function

    ''' <summary>
    ''' Rebuilds the connection and tries to open it, returning True only if Open succeeds. Finally
    ''' closes it on both paths, so the shared connection is left closed for the next query.
    ''' </summary>
    Public Shared Function ValidateConnection() As Boolean
        Try
            RefreshConnection()
            SignRateSQLConnection.Open()
            Return True
        Catch ex As Exception
            Return False
        Finally
            SignRateSQLConnection.Close()
        End Try

    End Function

    ''' <summary>
    ''' Loads preferences: all three feature types on, sort defaulting to 0, filter defaulting to
    ''' "****False", and the GIS view from settings. It returns False if any step throws, for
    ''' example when the stored sort is not an integer.
    ''' </summary>
    Public Shared Function ValidateUser() As Boolean
        Dim tempValidateUser As Boolean = False
        Try
            FeatureTypeList = "RP*SI*RL"
            RoadSort = Integer.Parse(IIf(My.Settings.Sort = "", "0", My.Settings.Sort).ToString)
            RoadFilter = IIf(My.Settings.Filter = "", "****False", My.Settings.Filter).ToString
            _gisView = My.Settings.GISView
            tempValidateUser = True
        Catch ex As Exception
            tempValidateUser = False
        End Try

        Return tempValidateUser
    End Function


    ''' <summary>
    ''' Removes a two-character code and tidies the separators. From "RP*SI*RL", removing SI gives
    ''' "RP**RL" and then "RP*RL". Removing RL leaves "RP*SI*", whose trailing '*' is trimmed;
    ''' removing RP leaves "*SI*RL", whose leading '*' is trimmed.
    ''' </summary>
    Public Shared Sub RemoveFeatureType(ByVal TypeCode As String)
        Dim codePos As Integer
        Dim delPos As Integer

        ' InStr is 1-based and returns 0 when the code is absent, hence the codePos - 1 passed to
        ' the 0-based Remove.
        codePos = InStr(FeatureTypeList, TypeCode)
        Try
            If codePos > 0 Then
                FeatureTypeList = FeatureTypeList.Remove(codePos - 1, 2)
                delPos = InStr(FeatureTypeList, "**")
                If delPos > 0 Then
                    FeatureTypeList = FeatureTypeList.Remove(delPos - 1, 1)
                End If
                If FeatureTypeList.Length > 0 Then
                    If FeatureTypeList.Substring(Len(FeatureTypeList) - 1, 1) = "*" Then FeatureTypeList = FeatureTypeList.Remove(Len(FeatureTypeList) - 1, 1)
                End If
                If FeatureTypeList.Length > 0 Then
                    If FeatureTypeList.Substring(0, 1) = "*" Then FeatureTypeList = FeatureTypeList.Remove(0, 1)
                End If
            End If
        Catch ex As Exception
            LogException(New MobilityException("Error occurred while removing a feature from the feature type list.", ex, _
                                       "clsMobilityData", _
                                       String.Format("RemoveFeatureType(TypeCode = {0})", TypeCode), _
                                       String.Format("codePos = {0}, delPos = {1}", codePos, delPos) _
                                      ))
        End Try

    End Sub

    ''' <summary>
    ''' Appends the code with a separator only when it is not already present. For example, "RP*RL"
    ''' becomes "RP*RL*SI", while an empty list becomes "*SI".
    ''' </summary>
    Public Shared Sub AddFeatureType(ByVal TypeCode As String)
        Dim codePos As Integer

        codePos = InStr(FeatureTypeList, TypeCode)

        If codePos = 0 Then
            FeatureTypeList = FeatureTypeList & "*" & TypeCode
        End If

    End Sub
    ''' <summary>
    ''' Closes any existing connection before replacing it with a new, closed one built from
    ''' SQLConnectionString.
    ''' </summary>
    Public Shared Sub RefreshConnection()
        If Not _signRateSQLConnection Is Nothing Then
            _signRateSQLConnection.Close()
        End If
        _signRateSQLConnection = New SqlCeConnection(SQLConnectionString)
    End Sub

    ''' <summary>
    ''' Shows the message and stack trace in a modal error box; nothing is recorded anywhere else.
    ''' </summary>
    Public Shared Sub LogException(ByVal ex As MobilityException)
        Dim msg As String = ex.Message & vbNewLine & "================================================" & vbNewLine & ex.StackTrace
        MessageBox.Show(msg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub


End Class
