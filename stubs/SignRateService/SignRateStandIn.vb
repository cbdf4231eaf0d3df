' STAND-IN: a small working replacement for the agency's SignRate web service, which cannot be had
' here. It implements the program's own contract (SignRate.ISignRateService with its message
' classes) from its own SQLite store: the program's local schema, the tables only a server keeps
' (Server.sql) and seed data (Seed.sql). Every answer holds only the rows of the caller's county.
Imports System.IO
Imports System.ServiceModel
Imports System.Text.RegularExpressions
Imports System.Xml
Imports Mono.Data.Sqlite
Imports SignRate
Imports SignRateClassLib

''' <summary>
''' Serves ISignRateService from a SQLite file, which is built from three SQL scripts beside the
''' program when the file is missing, and hosts one shared instance over basic HTTP. Every call
''' first checks the county's credentials by decrypting them with each of the two keys in turn.
''' Downloads refuse bad credentials with a SOAP fault. They return DataSets whose county data is
''' limited to rows reached through the county's roads, with bookkeeping columns dropped. Uploads
''' run row by row under one lock and map client ids to server ids through ImportedIDs, so a retried
''' insert is not repeated, and each refused row gets its own error entry.
''' </summary>
<ServiceBehavior(InstanceContextMode:=InstanceContextMode.Single, ConcurrencyMode:=ConcurrencyMode.Multiple)>
Public Class SignRateStandIn
    Implements ISignRateService

    ''' <summary>The two key literals the client encrypts with: downloads, then uploads.</summary>
    Private Shared ReadOnly Keys() As String = {"<ENCRYPTION_KEY>", "ENCRYPTION_KEY_PLACEHOLDER"}

    ''' <summary>The rows of a county: posts on its roads, plates on its posts, their maintenance.</summary>
    Private Const COUNTY_POSTS As String = "select SP.SignPostID from SignPosts SP join CountyRoads CR on CR.RoadID = SP.RoadID where CR.AdminUnitLicenseID = @p0"
    Private Const COUNTY_PLATES As String = "select PL.SignPlateID from SignPlates PL where PL.SignPostID in (" & COUNTY_POSTS & ")"
    Private Const COUNTY_NODES As String = "select RN.ReferencePointNodeID from RoadReferencePointNode RN join CountyRoads CR on CR.RoadID = RN.RoadID where CR.AdminUnitLicenseID = @p0"

    Private ReadOnly _connectionString As String
    Private ReadOnly _lock As New Object

    ''' <summary>
    ''' Opens the store, making it first when the file is missing.
    ''' </summary>
    Public Sub New(ByVal databaseFile As String)
        Dim isNew As Boolean = Not File.Exists(databaseFile)
        _connectionString = String.Format("Data Source={0};Version=3;Enlist=false;", databaseFile)
        If isNew Then
            Using c As SqliteConnection = Open()
                For Each script As String In {"SignRate.sql", "Server.sql", "Seed.sql"}
                    Execute(c, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, script)))
                Next
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Hosts the stand-in on the address with a basic HTTP binding sized for whole DataSets.
    ''' </summary>
    Public Shared Function Start(ByVal address As String, ByVal databaseFile As String) As ServiceHost
        Dim binding As New BasicHttpBinding With {.MaxReceivedMessageSize = Integer.MaxValue, .MaxBufferSize = Integer.MaxValue,
                                                  .SendTimeout = TimeSpan.FromMinutes(10), .ReceiveTimeout = TimeSpan.FromMinutes(10)}
        binding.ReaderQuotas = Xml.XmlDictionaryReaderQuotas.Max
        Dim host As New ServiceHost(New SignRateStandIn(databaseFile), New Uri(address))
        host.AddServiceEndpoint(GetType(ISignRateService), binding, "")
        host.Open()
        Return host
    End Function

    Private Function Open() As SqliteConnection
        Dim c As New SqliteConnection(_connectionString)
        c.Open()
        Return c
    End Function

    Private Shared Function Command(ByVal c As SqliteConnection, ByVal sql As String, ByVal args As IList(Of Object)) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, c)
        For i As Integer = 0 To args.Count - 1
            cmd.Parameters.AddWithValue("@p" & i, args(i))
        Next
        Return cmd
    End Function

    Private Shared Sub Execute(ByVal c As SqliteConnection, ByVal sql As String, ParamArray args() As Object)
        Command(c, sql, args).ExecuteNonQuery()
    End Sub

    Private Shared Function Scalar(ByVal c As SqliteConnection, ByVal sql As String, ParamArray args() As Object) As Object
        Return Command(c, sql, args).ExecuteScalar()
    End Function

    ''' <summary>
    ''' The rows as a named table of the columns the program's local schema holds: change flags and
    ''' upload bookkeeping are the client's own and stay out; dates travel as stored.
    ''' </summary>
    Private Shared Function Table(ByVal c As SqliteConnection, ByVal name As String, ByVal sql As String, ParamArray args() As Object) As DataTable
        Dim rows As New DataTable(name)
        Using adapter As New SqliteDataAdapter(Command(c, sql, args))
            adapter.Fill(rows)
        End Using
        For Each column As DataColumn In rows.Columns.Cast(Of DataColumn)().ToList()
            If IsBookkeeping(column.ColumnName) Then
                rows.Columns.Remove(column)
            ElseIf column.DataType Is GetType(Date) Then
                column.DateTimeMode = DataSetDateTime.Unspecified
            End If
        Next
        Return rows
    End Function

    Private Shared Function IsBookkeeping(ByVal column As String) As Boolean
        Return column.StartsWith("Update", StringComparison.OrdinalIgnoreCase) OrElse column.StartsWith("sync", StringComparison.OrdinalIgnoreCase) _
            OrElse {"InsertFlag", "DeleteFlag"}.Contains(column, StringComparer.OrdinalIgnoreCase)
    End Function

    Private Function Tables(ByVal name As String, ParamArray tablesInOrder() As DataTable) As DataSet
        Dim result As New DataSet(name)
        result.Tables.AddRange(tablesInOrder)
        Return result
    End Function

    ''' <summary>
    ''' True when either key decrypts the credentials to a user of the county.
    ''' </summary>
    Private Function IsUser(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String) As Boolean
        Using c As SqliteConnection = Open()
            For Each key As String In Keys
                Try
                    Dim user As String = SignRateSettings.DecryptString128Bit(userID, key)
                    Dim secret As String = SignRateSettings.DecryptString128Bit(password, key)
                    If CLng(Scalar(c, "select count(*) from Users where AdminUnitLicenseID = @p0 and UserID = @p1 and Password = @p2", adminUnitLicenseID, user, secret)) > 0 Then Return True
                Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is ArgumentNullException
                End Try
            Next
        End Using
        Return False
    End Function

    ''' <summary>
    ''' A download for wrong credentials is refused with a SOAP fault.
    ''' </summary>
    Private Function Download(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal work As Func(Of SqliteConnection, DataSet)) As DataSet
        If Not IsUser(adminUnitLicenseID, userID, password) Then Throw New FaultException("The user ID or password is not valid for this county.")
        Using c As SqliteConnection = Open()
            Return work(c)
        End Using
    End Function

    ''' <summary>
    ''' The ids of a filter such as "&lt;MaintDists&gt;&lt;MaintDist id='1'/&gt;&lt;/MaintDists&gt;"; empty means no filter.
    ''' </summary>
    Private Shared Function FilterIDs(ByVal filter As String) As List(Of String)
        Return (From m As Match In Regex.Matches(If(filter, ""), "id\s*=\s*['""]([^'""]*)['""]") Select m.Groups(1).Value).ToList()
    End Function

    ''' <summary>
    ''' " and column in (@pN, ...)" for the ids, with the ids added to the arguments; "" for no ids.
    ''' </summary>
    Private Shared Function InList(ByVal column As String, ByVal ids As List(Of String), ByVal args As List(Of Object)) As String
        If ids.Count = 0 Then Return ""
        Dim names As New List(Of String)
        For Each id As String In ids
            names.Add("@p" & args.Count)
            args.Add(id)
        Next
        Return String.Format(" and {0} in ({1})", column, String.Join(", ", names))
    End Function

    Public Function GetRoadLog(ByVal request As GetRoadLogRequest) As GetRoadLogResponse Implements ISignRateService.GetRoadLog
        Return New GetRoadLogResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c) Tables("RoadLog",
                Table(c, "RoadMaster", "select RM.* from RoadMaster RM join CountyRoads CR on CR.RoadID = RM.RoadID where CR.AdminUnitLicenseID = @p0", request.AdminUnitLicenseID),
                Table(c, "Roadlog", "select RL.* from Roadlog RL join CountyRoads CR on CR.RoadID = RL.RoadID where CR.AdminUnitLicenseID = @p0", request.AdminUnitLicenseID))))
    End Function

    Public Function GetReferencePoints(ByVal request As GetReferencePointsRequest) As GetReferencePointsResponse Implements ISignRateService.GetReferencePoints
        Return New GetReferencePointsResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c) Tables("ReferencePoints",
                Table(c, "ReferencePointNode", "select N.* from ReferencePointNode N where N.ReferencePointNodeID in (" & COUNTY_NODES & ")", request.AdminUnitLicenseID),
                Table(c, "RoadReferencePointNode", "select RN2.* from RoadReferencePointNode RN2 where RN2.ReferencePointNodeID in (" & COUNTY_NODES & ")", request.AdminUnitLicenseID),
                Table(c, "SignLocation", "select L.* from SignLocation L where L.SignPostID in (" & COUNTY_POSTS & ")", request.AdminUnitLicenseID))))
    End Function

    ''' <summary>
    ''' Posts of the county; with districts, only posts within a road log segment of those districts.
    ''' </summary>
    Public Function GetSignPosts(ByVal request As GetSignPostsRequest) As GetSignPostsResponse Implements ISignRateService.GetSignPosts
        Dim args As New List(Of Object) From {request.AdminUnitLicenseID}
        Dim sql As String = "select * from SignPosts where SignPostID in (" & COUNTY_POSTS & ")"
        Dim districts As String = InList("cast(RL.MaintenanceDistrict as text)", FilterIDs(request.MaintDistFilter), args)
        If districts <> "" Then sql &= " and exists (select 1 from Roadlog RL where RL.RoadID = SignPosts.RoadID and SignPosts.Milepost between RL.FromMilepost and RL.ToMilepost" & districts & ")"
        Return New GetSignPostsResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c) Tables("SignPosts", Table(c, "SignPosts", sql, args.ToArray()))))
    End Function

    Public Function GetSignPlates(ByVal request As GetSignPlatesRequest) As GetSignPlatesResponse Implements ISignRateService.GetSignPlates
        Dim args As New List(Of Object) From {request.AdminUnitLicenseID}
        Dim sql As String = "select * from SignPlates where SignPlateID in (" & COUNTY_PLATES & ")" &
            InList("SignPlateTypeID", FilterIDs(request.SignPlateTypeFilter), args) &
            InList("SignColorTypeID", FilterIDs(request.SignPlateColorFilter), args)
        Return New GetSignPlatesResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c) Tables("SignPlates", Table(c, "SignPlates", sql, args.ToArray()))))
    End Function

    Private Shared Function CountyMaintenance(ByVal c As SqliteConnection, ByVal adminUnitLicenseID As Integer) As DataTable
        Return Table(c, "Maintenance", "select * from Maintenance where SignPostID in (" & COUNTY_POSTS & ") or SignPlateID in (" & COUNTY_PLATES & ") order by MaintenanceID", adminUnitLicenseID)
    End Function

    ''' <summary>
    ''' The county's maintenance ids numbered 1 to N; both dates DateTime.MinValue means all,
    ''' otherwise requests by request date and history by maintenance date, days inclusive.
    ''' </summary>
    Public Function GetMaintenanceIDs(ByVal request As GetMaintenanceIDsRequest) As GetMaintenanceIDsResponse Implements ISignRateService.GetMaintenanceIDs
        Return New GetMaintenanceIDsResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c)
                Dim ids As New DataTable("MaintenanceIDs")
                ids.Columns.Add("RowNum", GetType(Integer))
                ids.Columns.Add("MaintenanceID", GetType(Integer))
                Dim allDates As Boolean = request.BeginDate = Date.MinValue AndAlso request.EndDate = Date.MinValue
                For Each row As DataRow In CountyMaintenance(c, request.AdminUnitLicenseID).Rows
                    Dim day As Object = If(CInt(row("Status")) = MaintenanceData.StatusType.Request, row("MaintenanceRequestDate"), row("MaintenanceDate"))
                    If allDates OrElse (day IsNot DBNull.Value AndAlso CDate(day).Date >= request.BeginDate.Date AndAlso
                                        (request.EndDate = Date.MinValue OrElse CDate(day).Date <= request.EndDate.Date)) Then
                        ids.Rows.Add(ids.Rows.Count + 1, CInt(row("MaintenanceID")))
                    End If
                Next
                Return Tables("MaintenanceIDs", ids)
            End Function))
    End Function

    ''' <summary>
    ''' The rows named by the MaintenanceID attributes of the IDs document.
    ''' </summary>
    Public Function GetMaintenance(ByVal request As GetMaintenanceRequest) As GetMaintenanceResponse Implements ISignRateService.GetMaintenance
        Dim named As New HashSet(Of String)
        Dim document As New XmlDocument
        document.LoadXml(request.IDs)
        For Each element As XmlElement In document.DocumentElement.ChildNodes.OfType(Of XmlElement)()
            named.Add(element.GetAttribute("MaintenanceID"))
        Next
        Return New GetMaintenanceResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c)
                Dim rows As DataTable = CountyMaintenance(c, request.AdminUnitLicenseID)
                For Each row As DataRow In rows.Select()
                    If Not named.Contains(row("MaintenanceID").ToString) Then rows.Rows.Remove(row)
                Next
                Return Tables("Maintenance", rows)
            End Function))
    End Function

    ''' <summary>
    ''' The lookup tables in the order of the client's DownloadData.LookupTableIndex.
    ''' </summary>
    Public Function GetLookups(ByVal request As GetLookupsRequest) As GetLookupsResponse Implements ISignRateService.GetLookups
        Return New GetLookupsResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c) Tables("Lookups", (From name As String In [Enum].GetNames(GetType(DownloadData.LookupTableIndex))
                                            Select Table(c, name, "select * from [" & name & "]")).ToArray())))
    End Function

    Public Function GetDownloadFilters(ByVal request As GetDownloadFiltersRequest) As GetDownloadFiltersResponse Implements ISignRateService.GetDownloadFilters
        Return New GetDownloadFiltersResponse(Download(request.AdminUnitLicenseID, request.userID, request.password,
            Function(c) Tables("DownloadFilters",
                Table(c, "MaintenanceDistricts", "select cast(MaintenanceDistrict as text) as MaintenanceDistrict from MaintenanceDistricts where AdminUnitLicenseID = @p0 order by MaintenanceDistrict", request.AdminUnitLicenseID),
                Table(c, "SignPlateTypes", "select SignPlateTypeID, Legend as Description from SignPlateType order by SortOrder"),
                Table(c, "SignColorTypes", "select SignColorTypeID, Description from SignColorType order by SortOrder"))))
    End Function

    Public Function ValidateUser(ByVal request As ValidateUserRequest) As ValidateUserResponse Implements ISignRateService.ValidateUser
        Return New ValidateUserResponse(IsUser(request.AdminUnitLicenseID, request.userID, request.password))
    End Function

    Private Shared Function PreProcessingError(ByVal message As String) As ProcessingErrors()
        Return {New ProcessingErrors With {.IsPreProcessingError = True, .IsPreProcessingErrorSpecified = True, .PreProcessingErrorMessage = message}}
    End Function

    ''' <summary>
    ''' Registers the batch once; the same number comes again on every retry.
    ''' </summary>
    Private Shared Sub Register(ByVal c As SqliteConnection, ByVal adminUnitLicenseID As Integer, ByVal importNumber As String)
        If CLng(Scalar(c, "select count(*) from ImportBatches where AdminUnitLicenseID = @p0 and ImportNumber = @p1", adminUnitLicenseID, importNumber)) = 0 Then
            Execute(c, "insert into ImportBatches (AdminUnitLicenseID, ImportNumber) values (@p0, @p1)", adminUnitLicenseID, importNumber)
        End If
    End Sub

    Public Function UploadImportNumber(ByVal request As UploadImportNumberRequest) As UploadImportNumberResponse Implements ISignRateService.UploadImportNumber
        If Not IsUser(request.adminUnitLicenseID, request.userID, request.password) Then Return New UploadImportNumberResponse(PreProcessingError("The user ID or password is not valid for this county."))
        If String.IsNullOrEmpty(request.ImportNumber) Then Return New UploadImportNumberResponse(PreProcessingError("The import number is missing."))
        SyncLock _lock
            Using c As SqliteConnection = Open()
                Register(c, request.adminUnitLicenseID, request.ImportNumber)
            End Using
        End SyncLock
        Return New UploadImportNumberResponse(New ProcessingErrors() {})
    End Function

    Public Function ValidateImportNumber(ByVal request As ValidateImportNumberRequest) As ValidateImportNumberResponse Implements ISignRateService.ValidateImportNumber
        If Not IsUser(request.AdminUnitLicenseID, request.userID, request.password) Then Return New ValidateImportNumberResponse(False)
        Using c As SqliteConnection = Open()
            Return New ValidateImportNumberResponse(CLng(Scalar(c, "select count(*) from ImportBatches where AdminUnitLicenseID = @p0 and ImportNumber = @p1", request.AdminUnitLicenseID, request.ImportNumber)) > 0)
        End Using
    End Function

    ''' <summary>One uploaded kind of row: its table, its key and the keys it refers to.</summary>
    Private Class Entity
        Public Name As String
        Public TableName As String
        Public Key As String
        ''' <summary>The rows of the county, with the county as @p0.</summary>
        Public County As String
        Public References As String()
    End Class

    Private Shared ReadOnly Post As New Entity With {.Name = "SignPost", .TableName = "SignPosts", .Key = "SignPostID", .County = COUNTY_POSTS, .References = {}}
    Private Shared ReadOnly Plate As New Entity With {.Name = "SignPlate", .TableName = "SignPlates", .Key = "SignPlateID", .County = COUNTY_PLATES, .References = {"SignPostID"}}
    Private Shared ReadOnly Activity As New Entity With {.Name = "Maintenance", .TableName = "Maintenance", .Key = "MaintenanceID",
        .County = "select MaintenanceID from Maintenance where SignPostID in (" & COUNTY_POSTS & ") or SignPlateID in (" & COUNTY_PLATES & ")", .References = {"SignPostID", "SignPlateID"}}

    ''' <summary>
    ''' The server's id for a client's id: the one given to the row this import created, else the
    ''' same id.
    ''' </summary>
    Private Shared Function ServerID(ByVal c As SqliteConnection, ByVal importNumber As String, ByVal entity As String, ByVal clientID As Integer) As Integer
        Dim mapped As Object = Scalar(c, "select ServerID from ImportedIDs where ImportNumber = @p0 and Entity = @p1 and ClientID = @p2", importNumber, entity, clientID)
        Return If(mapped Is Nothing, clientID, CInt(mapped))
    End Function

    Private Shared Function InCounty(ByVal c As SqliteConnection, ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal id As Integer) As Boolean
        Return CLng(Scalar(c, "select count(*) from " & entity.TableName & " where " & entity.Key & " = @p1 and " & entity.Key & " in (" & entity.County & ")", adminUnitLicenseID, id)) > 0
    End Function

    Private Shared Function Columns(ByVal c As SqliteConnection, ByVal entity As Entity) As List(Of String)
        Dim names As New List(Of String)
        Using reader As SqliteDataReader = Command(c, "pragma table_info(" & entity.TableName & ")", New Object() {}).ExecuteReader()
            While reader.Read()
                If Not IsBookkeeping(reader.GetString(1)) Then names.Add(reader.GetString(1))
            End While
        End Using
        Return names
    End Function

    Private Shared Function Value(ByVal row As DataRow, ByVal column As String) As Object
        If Not row.Table.Columns.Contains(column) Then Return DBNull.Value
        Return row(column)
    End Function

    ''' <summary>
    ''' A new row under a new server id, its references mapped to the rows this import created;
    ''' refused when it does not belong to the county. A row already created (a retry) is done.
    ''' </summary>
    Private Shared Function Insert(ByVal c As SqliteConnection, ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal importNumber As String, ByVal row As DataRow, ByVal clientID As Integer) As String
        If CLng(Scalar(c, "select count(*) from ImportedIDs where ImportNumber = @p0 and Entity = @p1 and ClientID = @p2", importNumber, entity.Name, clientID)) > 0 Then Return Nothing
        Dim values As New Dictionary(Of String, Object)
        For Each column As String In Columns(c, entity)
            values(column) = Value(row, column)
        Next
        Dim owner As Boolean = False
        For Each reference As String In entity.References
            If values(reference) IsNot DBNull.Value Then
                Dim target As Entity = If(reference = "SignPostID", Post, Plate)
                values(reference) = ServerID(c, importNumber, target.Name, CInt(values(reference)))
                If Not InCounty(c, target, adminUnitLicenseID, CInt(values(reference))) Then Return String.Format("{0} {1} is not a record of this county.", reference, values(reference))
                owner = True
            End If
        Next
        If entity Is Post Then
            owner = CLng(Scalar(c, "select count(*) from CountyRoads where AdminUnitLicenseID = @p0 and RoadID = @p1", adminUnitLicenseID, values("RoadID"))) > 0
            If Not owner Then Return String.Format("Road {0} is not a road of this county.", values("RoadID"))
        End If
        If Not owner Then Return "The record belongs to no sign post or sign plate."
        values(entity.Key) = CInt(Scalar(c, "select coalesce(max(" & entity.Key & "), 0) + 1 from " & entity.TableName))
        Dim names As List(Of String) = values.Keys.ToList()
        Execute(c, String.Format("insert into {0} ({1}) values ({2})", entity.TableName, String.Join(", ", names),
                                 String.Join(", ", Enumerable.Range(0, names.Count).Select(Function(i) "@p" & i))), values.Values.ToArray())
        Execute(c, "insert into ImportedIDs (ImportNumber, Entity, ClientID, ServerID) values (@p0, @p1, @p2, @p3)", importNumber, entity.Name, clientID, values(entity.Key))
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the values whose Update column is set.
    ''' </summary>
    Private Shared Function Update(ByVal c As SqliteConnection, ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal row As DataRow, ByVal id As Integer) As String
        If Not InCounty(c, entity, adminUnitLicenseID, id) Then Return String.Format("{0} {1} was not found.", entity.Key, id)
        For Each column As String In Columns(c, entity)
            Dim changed As Object = Value(row, "Update" & column)
            If changed IsNot DBNull.Value AndAlso CBool(changed) Then
                Execute(c, String.Format("update {0} set {1} = @p0 where {2} = @p1", entity.TableName, column, entity.Key), Value(row, column), id)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Posts and plates are removed as of their DateRemoved; maintenance rows are deleted. A row
    ''' already gone counts as done.
    ''' </summary>
    Private Shared Function Delete(ByVal c As SqliteConnection, ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal row As DataRow, ByVal id As Integer) As String
        If Not InCounty(c, entity, adminUnitLicenseID, id) Then Return Nothing
        If entity Is Activity Then
            Execute(c, "delete from Maintenance where MaintenanceID = @p0", id)
        Else
            Dim removed As Object = Value(row, "DateRemoved")
            Execute(c, String.Format("update {0} set DateRemoved = @p0 where {1} = @p1", entity.TableName, entity.Key), If(removed Is DBNull.Value, Now, removed), id)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Applies each row; an empty array when all went in, an entry with the client's id for each
    ''' row refused, one pre-processing error when the whole call is refused.
    ''' </summary>
    Private Function Upload(ByVal entity As Entity, ByVal action As Func(Of SqliteConnection, DataRow, Integer, String),
                            ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String,
                            ByVal rows As DataTable, ByVal importNumber As String) As ProcessingErrors()
        If Not IsUser(adminUnitLicenseID, userID, password) Then Return PreProcessingError("The user ID or password is not valid for this county.")
        Dim errors As New List(Of ProcessingErrors)
        If rows Is Nothing Then Return errors.ToArray()
        SyncLock _lock
            Using c As SqliteConnection = Open()
                Register(c, adminUnitLicenseID, importNumber)
                For Each row As DataRow In rows.Rows
                    Dim clientID As Integer = CInt(row(entity.Key))
                    Dim message As String
                    Try
                        message = action(c, row, clientID)
                    Catch ex As Exception
                        message = ex.Message
                    End Try
                    If message IsNot Nothing Then
                        errors.Add(New ProcessingErrors With {.ID = clientID, .IDSpecified = True, .ErrorMessage = Left(message, 255),
                                                              .IsPreProcessingError = False, .IsPreProcessingErrorSpecified = True})
                    End If
                Next
            End Using
        End SyncLock
        Return errors.ToArray()
    End Function

    Private Function Inserts(ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal rows As DataTable, ByVal importNumber As String) As ProcessingErrors()
        Return Upload(entity, Function(c, row, id) Insert(c, entity, adminUnitLicenseID, importNumber, row, id), adminUnitLicenseID, userID, password, rows, importNumber)
    End Function

    Private Function Updates(ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal rows As DataTable, ByVal importNumber As String) As ProcessingErrors()
        Return Upload(entity, Function(c, row, id) Update(c, entity, adminUnitLicenseID, row, ServerID(c, importNumber, entity.Name, id)), adminUnitLicenseID, userID, password, rows, importNumber)
    End Function

    Private Function Deletes(ByVal entity As Entity, ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal rows As DataTable, ByVal importNumber As String) As ProcessingErrors()
        Return Upload(entity, Function(c, row, id) Delete(c, entity, adminUnitLicenseID, row, ServerID(c, importNumber, entity.Name, id)), adminUnitLicenseID, userID, password, rows, importNumber)
    End Function

    Public Function UploadSignPostInserts(ByVal r As UploadSignPostInsertsRequest) As UploadSignPostInsertsResponse Implements ISignRateService.UploadSignPostInserts
        Return New UploadSignPostInsertsResponse(Inserts(Post, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadSignPostUpdates(ByVal r As UploadSignPostUpdatesRequest) As UploadSignPostUpdatesResponse Implements ISignRateService.UploadSignPostUpdates
        Return New UploadSignPostUpdatesResponse(Updates(Post, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadSignPostDeletes(ByVal r As UploadSignPostDeletesRequest) As UploadSignPostDeletesResponse Implements ISignRateService.UploadSignPostDeletes
        Return New UploadSignPostDeletesResponse(Deletes(Post, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadSignPlateInserts(ByVal r As UploadSignPlateInsertsRequest) As UploadSignPlateInsertsResponse Implements ISignRateService.UploadSignPlateInserts
        Return New UploadSignPlateInsertsResponse(Inserts(Plate, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadSignPlateUpdates(ByVal r As UploadSignPlateUpdatesRequest) As UploadSignPlateUpdatesResponse Implements ISignRateService.UploadSignPlateUpdates
        Return New UploadSignPlateUpdatesResponse(Updates(Plate, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadSignPlateDeletes(ByVal r As UploadSignPlateDeletesRequest) As UploadSignPlateDeletesResponse Implements ISignRateService.UploadSignPlateDeletes
        Return New UploadSignPlateDeletesResponse(Deletes(Plate, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadMaintenanceInserts(ByVal r As UploadMaintenanceInsertsRequest) As UploadMaintenanceInsertsResponse Implements ISignRateService.UploadMaintenanceInserts
        Return New UploadMaintenanceInsertsResponse(Inserts(Activity, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadMaintenanceUpdates(ByVal r As UploadMaintenanceUpdatesRequest) As UploadMaintenanceUpdatesResponse Implements ISignRateService.UploadMaintenanceUpdates
        Return New UploadMaintenanceUpdatesResponse(Updates(Activity, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function

    Public Function UploadMaintenanceDeletes(ByVal r As UploadMaintenanceDeletesRequest) As UploadMaintenanceDeletesResponse Implements ISignRateService.UploadMaintenanceDeletes
        Return New UploadMaintenanceDeletesResponse(Deletes(Activity, r.adminUnitLicenseID, r.userID, r.password, r.ratings, r.importNumber))
    End Function
End Class
