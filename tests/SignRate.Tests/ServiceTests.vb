Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports Mono.Data.Sqlite
Imports SignRateClassLib
Imports SignRateService
Imports Xunit

''' <summary>
''' The web service stand-in on a free loopback port, in an AppDomain of its own as in a server
''' process. The program's client reads its endpoint from the configuration, which an AppDomain
''' loads once, so the client code runs in another AppDomain whose configuration points at that port.
''' </summary>
Public Class ServiceFixture
    Implements IDisposable

    Public ReadOnly Store As String = Path.Combine(TestDatabase.Home, "service.db")
    Public ReadOnly Client As ServiceClient
    Private ReadOnly _server As AppDomain
    Private ReadOnly _domain As AppDomain

    Public Sub New()
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim address As String = String.Format("http://127.0.0.1:{0}/SignRateService.svc", CType(listener.LocalEndpoint, IPEndPoint).Port)
        listener.Stop()
        Dim config As New XmlDocument
        ' The test configuration is copied with only the first client endpoint's address changed.
        ' SelectSingleNode returns Nothing when no such attribute exists, and then this line
        ' throws.
        config.Load(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
        config.SelectSingleNode("/configuration/system.serviceModel/client/endpoint/@address").Value = address
        Dim configFile As String = Path.Combine(TestDatabase.Home, "client.config")
        config.Save(configFile)
        ' The server domain shares the test base directory, so ServiceServer's assembly loads
        ' there. Because the class is MarshalByRefObject, Start runs inside that domain through
        ' the returned proxy.
        _server = AppDomain.CreateDomain("server", Nothing, New AppDomainSetup With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory})
        CType(_server.CreateInstanceAndUnwrap(GetType(ServiceServer).Assembly.FullName, GetType(ServiceServer).FullName), ServiceServer).Start(address, Store)
        ' The client domain reads the edited file as its configuration, which is loaded once per
        ' domain. Every ServiceClient call then runs there with that endpoint and that domain's
        ' own shared state.
        _domain = AppDomain.CreateDomain("client", Nothing, New AppDomainSetup With {
            .ApplicationBase = AppDomain.CurrentDomain.BaseDirectory, .ConfigurationFile = configFile})
        Client = CType(_domain.CreateInstanceAndUnwrap(GetType(ServiceClient).Assembly.FullName, GetType(ServiceClient).FullName), ServiceClient)
    End Sub

    Public Function Scalar(ByVal sql As String) As Object
        ' A new connection is opened for each query and disposed by Using. Integers come back from
        ' ExecuteScalar as Long, which is why the tests compare with 3L and 9L.
        Using c As New SqliteConnection("Data Source=" & Store & ";Enlist=false")
            c.Open()
            Return New SqliteCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        AppDomain.Unload(_domain)
        AppDomain.Unload(_server)
    End Sub
End Class

Public Class ServiceServer
    Inherits MarshalByRefObject

    Public Sub Start(ByVal address As String, ByVal store As String)
        SignRateStandIn.Start(address, store)
    End Sub
End Class

''' <summary>
''' The program's download and upload code on its own local database, in the client AppDomain.
''' </summary>
Public Class ServiceClient
    Inherits MarshalByRefObject

    Public Function Run(ByVal sql As String) As Object
        ' The check is case-sensitive, so only a lowercase "select" returns a value. Any other
        ' text is executed and returns Nothing.
        If sql.StartsWith("select") Then Return TestDatabase.Scalar(sql)
        TestDatabase.Execute(sql)
        Return Nothing
    End Function

    Public Function ValidateForDownload(ByVal adminID As Integer, ByVal password As String) As Boolean
        ' The user name is fixed to "adams", so only the license ID and password vary. The test
        ' shows that 1003 is refused even with the right password.
        Return DownloadData.ValidateUser(adminID, "adams", password)
    End Function

    Public Function ValidateForUpload(ByVal password As String) As Boolean
        Return UploadData.ValidateUser(1001, "adams", password)
    End Function

    Public Function Districts() As String()
        ' The districts come back as strings in the order of the returned rows, and the test
        ' expects "3" and then "4".
        Return (From row As DataRow In DownloadData.DownloadFilterOptions(1001, "adams", "roads1").Tables(0).Rows Select CStr(row("MaintenanceDistrict"))).ToArray()
    End Function

    ''' <summary>
    ''' Adams county downloaded into a fresh local database in the wizard's order, its posts limited
    ''' to district 3. The Download functions report nothing, so the county stored is the answer.
    ''' </summary>
    Public Function DownloadAdams() As Object
        ' The reset gives the fresh local database one properties row with license 1001, before
        ' any download needs it.
        TestDatabase.Reset("insert into _ApplicationProperties (AdminUnitLicenseID) values (1001)")
        DownloadData.DownloadLookups(1001, "adams", "roads1")
        DownloadData.DownloadRoadLog(1001, "adams", "roads1")
        DownloadData.DownloadReferencePoints(1001, "adams", "roads1")
        ' Only posts in district 3 are downloaded, so the test finds posts 900 and 901 and not 902
        ' or 950.
        DownloadData.DownloadSignPosts(1001, "adams", "roads1", "<MaintDists><MaintDist id='3'/></MaintDists>")
        DownloadData.DownloadSignPlates(1001, "adams", "roads1", "", "")
        DownloadData.DownloadMaintenance(1001, "adams", "roads1", Date.MinValue, Date.MinValue)
        Return SignRateData.AdminUnitLicenseID
    End Function

    ''' <summary>The upload stages in the order of the upload wizard; False at the first that fails.</summary>
    Public Function Upload() As Boolean
        ' AndAlso stops at the first stage that returns False, so UploadFinished runs only after
        ' all four uploads succeed.
        Return UploadData.UploadImportNumber(1001, "adams", "roads1") AndAlso
            UploadData.UploadSignPosts(1001, "adams", "roads1") AndAlso
            UploadData.UploadSignPlates(1001, "adams", "roads1") AndAlso
            UploadData.UploadMaintenance(1001, "adams", "roads1") AndAlso
            UploadData.UploadFinished()
    End Function
End Class

<Collection("Database")>
Public Class ServiceTests
    Implements IClassFixture(Of ServiceFixture)

    ''' <summary>
    ''' The same fixture and store serve both tests. DownloadAdams resets only the local database,
    ''' so rows uploaded to the store stay there.
    ''' </summary>
    Private ReadOnly _service As ServiceFixture

    Public Sub New(ByVal service As ServiceFixture)
        _service = service
    End Sub

    <Fact>
    Public Sub TheDownloadFillsTheLocalTablesWithTheCountysRows()
        Dim client As ServiceClient = _service.Client
        ' The right ID and password pass. A wrong password or another license ID fails.
        Assert.True(client.ValidateForDownload(1001, "roads1"))
        Assert.False(client.ValidateForDownload(1001, "wrong"))
        Assert.False(client.ValidateForDownload(1003, "roads1"))
        Assert.Equal({"3", "4"}, client.Districts())
        Assert.Equal(1001, client.DownloadAdams())
        Assert.Equal(3L, client.Run("select count(*) from RoadMaster"))
        Assert.Equal(3L, client.Run("select count(*) from SignPlateType"))
        Assert.Equal(5L, client.Run("select count(*) from RoadReferencePointNode"))
        Assert.Equal(2L, client.Run("select count(*) from SignPosts where SignPostID in (900, 901)"))
        Assert.Equal(0L, client.Run("select count(*) from SignPosts where SignPostID in (902, 950)"))
        Assert.Equal(0L, client.Run("select count(*) from SignPlates where SignPlateID = 5"))
        Assert.Equal(1L, client.Run("select count(*) from Maintenance where MaintenanceID = 1 and Status = 1 and MaintenanceRequestDate is not null"))
        Assert.Equal(0L, client.Run("select count(*) from Maintenance where MaintenanceID = 4"))
    End Sub

    <Fact>
    Public Sub UploadedChangesReachTheStoreAndARefusedRowComesBackFailed()
        Dim client As ServiceClient = _service.Client
        Assert.Equal(1001, client.DownloadAdams())
        ' Each change carries the flags the upload reads: InsertFlag on new rows, DeleteFlag on
        ' removed rows, and UpdateFlag together with the per-column Update flag on edits.
        client.Run("insert into SignPosts (SignPostID, RoadID, SignPostTypeID, Milepost, InsertFlag) values (903, 105, 2, 0.8, 1)")
        client.Run("update SignPosts set Offset = 9, UpdateOffset = 1, UpdateFlag = 1 where SignPostID = 900")
        client.Run("update SignPosts set DateRemoved = '2026-12-01 00:00:00', DeleteFlag = 1 where SignPostID = 901")
        client.Run("insert into SignPlates (SignPlateID, SignPostID, SignPlateTypeID, MountPosition, InsertFlag) values (10, 903, 3, 'A', 1)")
        client.Run("update SignPlates set LegendDetail = 'FADED', UpdateLegendDetail = 1, UpdateFlag = 1 where SignPlateID = 1")
        client.Run("update SignPlates set DateRemoved = '2026-12-01 00:00:00', DeleteFlag = 1 where SignPlateID = 2")
        client.Run("insert into Maintenance (MaintenanceID, MaintenanceActivityNumberID, Status, SignPlateID, MaintenanceRequestDate, InsertFlag) values (10, 2, 1, 10, '2026-12-02 00:00:00', -1)")
        client.Run("update Maintenance set ActivityComment = 'Checked', UpdateActivityComment = 1, UpdateFlag = 1 where MaintenanceID = 2")
        client.Run("update Maintenance set DeleteFlag = 1 where MaintenanceID = 3")
        Assert.True(client.Upload())

        ' The new post is looked up in the store by road and milepost rather than taken as 903.
        ' Its plate and its maintenance row are then followed through that ID.
        Dim post As Long = CLng(_service.Scalar("select SignPostID from SignPosts where RoadID = 105 and Milepost = 0.8"))
        Dim plate As Long = CLng(_service.Scalar("select SignPlateID from SignPlates where SignPostID = " & post))
        Assert.Equal(1L, _service.Scalar("select count(*) from Maintenance where MaintenanceRequestDate like '2026-12-02%' and SignPlateID = " & plate))
        Assert.Equal(9L, _service.Scalar("select Offset from SignPosts where SignPostID = 900"))
        Assert.NotNull(_service.Scalar("select DateRemoved from SignPosts where SignPostID = 901"))
        Assert.Equal("FADED", _service.Scalar("select LegendDetail from SignPlates where SignPlateID = 1"))
        Assert.NotNull(_service.Scalar("select DateRemoved from SignPlates where SignPlateID = 2"))
        Assert.Equal("Checked", _service.Scalar("select ActivityComment from Maintenance where MaintenanceID = 2"))
        ' The maintenance row flagged for deletion is gone from the store, not just marked.
        Assert.Equal(0L, _service.Scalar("select count(*) from Maintenance where MaintenanceID = 3"))

        client.Run("insert into SignPosts (SignPostID, RoadID, SignPostTypeID, Milepost, InsertFlag) values (904, 301, 1, 0.2, 1)")
        Assert.False(client.Upload())
        ' Run returns the column boxed, so the comparison with False checks that the row was left
        ' as not finished.
        Assert.Equal(False, client.Run("select syncInsertFinished from SignPosts where SignPostID = 904"))
        Assert.Contains("not a road of this county", CStr(client.Run("select syncInsertError from SignPosts where SignPostID = 904")))
        ' After the failed upload, upload validation still refuses a wrong password.
        Assert.False(client.ValidateForUpload("wrong"))
    End Sub
End Class
