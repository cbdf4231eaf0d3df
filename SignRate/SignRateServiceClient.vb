''' <summary>
''' Provides a typed WCF client for the SignRate service, with a pair of methods for each service
''' operation. The first method of each pair is hidden from IntelliSense; it takes a request object
''' and hands it to the ClientBase channel. The second takes plain arguments, fills a new request,
''' calls back through the ISignRateService interface, and returns only the result member of the
''' response. Every request carries the admin unit license ID, user ID and password, and the class
''' keeps no fields of its own, so credentials must be supplied on every call. Read operations
''' return a DataSet, uploads send a DataTable and return an array of ProcessingErrors, and the two
''' validation calls return a Boolean.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0")> _
Public Class SignRateServiceClient
    Inherits System.ServiceModel.ClientBase(Of SignRate.ISignRateService)
    Implements SignRate.ISignRateService

    ''' <summary>
    ''' Lets ClientBase read the endpoint for ISignRateService from the application configuration.
    ''' WCF throws here when the configuration has no endpoint for this contract, or has more than
    ''' one, because it cannot pick one without a name.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' The name must match the name attribute of a client endpoint element in configuration. The
    ''' binding, address and behaviours all come from that element.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String)
        MyBase.New(endpointConfigurationName)
    End Sub

    ''' <summary>
    ''' Keeps the binding and behaviours of the named configuration endpoint but replaces its
    ''' address with this string. The string must be a valid absolute URI, or construction throws.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Works like the string overload, but an EndpointAddress can also carry identity and address
    ''' headers that a plain string cannot express.
    ''' </summary>
    Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(endpointConfigurationName, remoteAddress)
    End Sub

    ''' <summary>
    ''' Takes both the binding and the address from code, so this client can be built even where the
    ''' configuration has no client section at all.
    ''' </summary>
    Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
        MyBase.New(binding, remoteAddress)
    End Sub

    ''' <summary>
    ''' Hidden from editor completion, this forwards the request message unchanged to the channel;
    ''' ClientBase opens the channel on first use if Open was not called first. A failed call
    ''' throws, and after a communication fault the client cannot be reused and must be aborted and
    ''' recreated.
    ''' </summary>
    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetRoadLog(ByVal request As SignRate.GetRoadLogRequest) As SignRate.GetRoadLogResponse Implements SignRate.ISignRateService.GetRoadLog
        Return MyBase.Channel.GetRoadLog(request)
    End Function

    ''' <summary>
    ''' Wraps the same operation for plain arguments. All three values go into the request exactly
    ''' as given; the client checks none of them.
    ''' </summary>
    Public Function GetRoadLog(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String) As System.Data.DataSet
        Dim inValue As SignRate.GetRoadLogRequest = New SignRate.GetRoadLogRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        ' Calling through the interface rather than the channel routes the message through the
        ' request-based method above, so any change made there also applies to this overload.
        Dim retVal As SignRate.GetRoadLogResponse = CType(Me, SignRate.ISignRateService).GetRoadLog(inValue)
        ' Only the DataSet inside the response is returned; the response wrapper itself is
        ' discarded.
        Return retVal.GetRoadLogResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetMaintenanceIDs(ByVal request As SignRate.GetMaintenanceIDsRequest) As SignRate.GetMaintenanceIDsResponse Implements SignRate.ISignRateService.GetMaintenanceIDs
        ' Uses the same pass-through pattern as GetRoadLog; the channel handles serialization and
        ' the round trip.
        Return MyBase.Channel.GetMaintenanceIDs(request)
    End Function

    ''' <summary>
    ''' BeginDate and EndDate are Date, a value type, so both are always sent; an unset Date goes
    ''' out as its default value rather than being left out. The client does not check that
    ''' BeginDate comes before EndDate.
    ''' </summary>
    Public Function GetMaintenanceIDs(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal BeginDate As Date, ByVal EndDate As Date) As System.Data.DataSet
        Dim inValue As SignRate.GetMaintenanceIDsRequest = New SignRate.GetMaintenanceIDsRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.BeginDate = BeginDate
        inValue.EndDate = EndDate
        ' Exceptions from the channel surface here before retVal is assigned, so the Return below
        ' only runs once a reply has been received.
        Dim retVal As SignRate.GetMaintenanceIDsResponse = CType(Me, SignRate.ISignRateService).GetMaintenanceIDs(inValue)
        Return retVal.GetMaintenanceIDsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetReferencePoints(ByVal request As SignRate.GetReferencePointsRequest) As SignRate.GetReferencePointsResponse Implements SignRate.ISignRateService.GetReferencePoints
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.GetReferencePoints(request)
    End Function

    ''' <summary>
    ''' Takes credentials only and no filter, so everything the service sends for that license
    ''' arrives in a single DataSet.
    ''' </summary>
    Public Function GetReferencePoints(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String) As System.Data.DataSet
        Dim inValue As SignRate.GetReferencePointsRequest = New SignRate.GetReferencePointsRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        Dim retVal As SignRate.GetReferencePointsResponse = CType(Me, SignRate.ISignRateService).GetReferencePoints(inValue)
        Return retVal.GetReferencePointsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetSignPosts(ByVal request As SignRate.GetSignPostsRequest) As SignRate.GetSignPostsResponse Implements SignRate.ISignRateService.GetSignPosts
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.GetSignPosts(request)
    End Function

    ''' <summary>
    ''' MaintDistFilter is sent as given; the client applies no default value or formatting to it.
    ''' </summary>
    Public Function GetSignPosts(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal MaintDistFilter As String) As System.Data.DataSet
        Dim inValue As SignRate.GetSignPostsRequest = New SignRate.GetSignPostsRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.MaintDistFilter = MaintDistFilter
        Dim retVal As SignRate.GetSignPostsResponse = CType(Me, SignRate.ISignRateService).GetSignPosts(inValue)
        Return retVal.GetSignPostsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetSignPlates(ByVal request As SignRate.GetSignPlatesRequest) As SignRate.GetSignPlatesResponse Implements SignRate.ISignRateService.GetSignPlates
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.GetSignPlates(request)
    End Function

    ''' <summary>
    ''' The two filters are separate strings, each copied into its own request member; the client
    ''' does not combine them or check them against each other.
    ''' </summary>
    Public Function GetSignPlates(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal SignPlateTypeFilter As String, ByVal SignPlateColorFilter As String) As System.Data.DataSet
        Dim inValue As SignRate.GetSignPlatesRequest = New SignRate.GetSignPlatesRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.SignPlateTypeFilter = SignPlateTypeFilter
        inValue.SignPlateColorFilter = SignPlateColorFilter
        Dim retVal As SignRate.GetSignPlatesResponse = CType(Me, SignRate.ISignRateService).GetSignPlates(inValue)
        Return retVal.GetSignPlatesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetMaintenance(ByVal request As SignRate.GetMaintenanceRequest) As SignRate.GetMaintenanceResponse Implements SignRate.ISignRateService.GetMaintenance
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.GetMaintenance(request)
    End Function

    ''' <summary>
    ''' IDs is a single string rather than a list, so joining several IDs into the form the service
    ''' expects is the caller's job; the client does no conversion.
    ''' </summary>
    Public Function GetMaintenance(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal IDs As String) As System.Data.DataSet
        Dim inValue As SignRate.GetMaintenanceRequest = New SignRate.GetMaintenanceRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.IDs = IDs
        Dim retVal As SignRate.GetMaintenanceResponse = CType(Me, SignRate.ISignRateService).GetMaintenance(inValue)
        Return retVal.GetMaintenanceResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetLookups(ByVal request As SignRate.GetLookupsRequest) As SignRate.GetLookupsResponse Implements SignRate.ISignRateService.GetLookups
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.GetLookups(request)
    End Function

    ''' <summary>
    ''' Takes the same credential-only shape as GetRoadLog and GetReferencePoints, with the result
    ''' again returned as a DataSet.
    ''' </summary>
    Public Function GetLookups(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String) As System.Data.DataSet
        Dim inValue As SignRate.GetLookupsRequest = New SignRate.GetLookupsRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        Dim retVal As SignRate.GetLookupsResponse = CType(Me, SignRate.ISignRateService).GetLookups(inValue)
        Return retVal.GetLookupsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadSignPostInserts(ByVal request As SignRate.UploadSignPostInsertsRequest) As SignRate.UploadSignPostInsertsResponse Implements SignRate.ISignRateService.UploadSignPostInserts
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadSignPostInserts(request)
    End Function

    ''' <summary>
    ''' First of nine upload wrappers with the same shape: credentials, a DataTable named ratings,
    ''' and an importNumber string. Each returns the ProcessingErrors array from its response, and
    ''' only the operation invoked differs between them.
    ''' </summary>
    Public Function UploadSignPostInserts(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadSignPostInsertsRequest = New SignRate.UploadSignPostInsertsRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        ' The DataTable is placed into the request by reference and serialized only when the
        ' channel sends the message. It must therefore not be changed by other code while the call
        ' is running.
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadSignPostInsertsResponse = CType(Me, SignRate.ISignRateService).UploadSignPostInserts(inValue)
        ' The array is returned exactly as the reply held it; the client does not turn Nothing
        ' into an empty array, so callers should handle both.
        Return retVal.UploadSignPostInsertsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadSignPostUpdates(ByVal request As SignRate.UploadSignPostUpdatesRequest) As SignRate.UploadSignPostUpdatesResponse Implements SignRate.ISignRateService.UploadSignPostUpdates
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadSignPostUpdates(request)
    End Function

    ''' <summary>
    ''' Each upload is a separate request and reply, so the client does not group inserts, updates
    ''' and deletes into one unit. A failure partway through a sequence of these calls leaves the
    ''' earlier calls as already sent.
    ''' </summary>
    Public Function UploadSignPostUpdates(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadSignPostUpdatesRequest = New SignRate.UploadSignPostUpdatesRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadSignPostUpdatesResponse = CType(Me, SignRate.ISignRateService).UploadSignPostUpdates(inValue)
        ' Returns the error array from the update response.
        Return retVal.UploadSignPostUpdatesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadSignPostDeletes(ByVal request As SignRate.UploadSignPostDeletesRequest) As SignRate.UploadSignPostDeletesResponse Implements SignRate.ISignRateService.UploadSignPostDeletes
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadSignPostDeletes(request)
    End Function

    ''' <summary>
    ''' Deletes still send a whole DataTable. Which columns the service needs is decided there and
    ''' is not checked here.
    ''' </summary>
    Public Function UploadSignPostDeletes(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadSignPostDeletesRequest = New SignRate.UploadSignPostDeletesRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadSignPostDeletesResponse = CType(Me, SignRate.ISignRateService).UploadSignPostDeletes(inValue)
        ' Returns the error array from the delete response.
        Return retVal.UploadSignPostDeletesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadSignPlateInserts(ByVal request As SignRate.UploadSignPlateInsertsRequest) As SignRate.UploadSignPlateInsertsResponse Implements SignRate.ISignRateService.UploadSignPlateInserts
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadSignPlateInserts(request)
    End Function

    ''' <summary>
    ''' Has the same shape as the sign post uploads, applied to the sign plate operation.
    ''' </summary>
    Public Function UploadSignPlateInserts(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadSignPlateInsertsRequest = New SignRate.UploadSignPlateInsertsRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadSignPlateInsertsResponse = CType(Me, SignRate.ISignRateService).UploadSignPlateInserts(inValue)
        ' Returns the error array from the sign plate insert response.
        Return retVal.UploadSignPlateInsertsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadSignPlateUpdates(ByVal request As SignRate.UploadSignPlateUpdatesRequest) As SignRate.UploadSignPlateUpdatesResponse Implements SignRate.ISignRateService.UploadSignPlateUpdates
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadSignPlateUpdates(request)
    End Function

    ''' <summary>
    ''' Follows the upload pattern for sign plate updates; the DataTable and importNumber are passed
    ''' through unchanged.
    ''' </summary>
    Public Function UploadSignPlateUpdates(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadSignPlateUpdatesRequest = New SignRate.UploadSignPlateUpdatesRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadSignPlateUpdatesResponse = CType(Me, SignRate.ISignRateService).UploadSignPlateUpdates(inValue)
        Return retVal.UploadSignPlateUpdatesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadSignPlateDeletes(ByVal request As SignRate.UploadSignPlateDeletesRequest) As SignRate.UploadSignPlateDeletesResponse Implements SignRate.ISignRateService.UploadSignPlateDeletes
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadSignPlateDeletes(request)
    End Function

    ''' <summary>
    ''' Follows the upload pattern for sign plate deletes.
    ''' </summary>
    Public Function UploadSignPlateDeletes(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadSignPlateDeletesRequest = New SignRate.UploadSignPlateDeletesRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadSignPlateDeletesResponse = CType(Me, SignRate.ISignRateService).UploadSignPlateDeletes(inValue)
        Return retVal.UploadSignPlateDeletesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadMaintenanceInserts(ByVal request As SignRate.UploadMaintenanceInsertsRequest) As SignRate.UploadMaintenanceInsertsResponse Implements SignRate.ISignRateService.UploadMaintenanceInserts
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadMaintenanceInserts(request)
    End Function

    ''' <summary>
    ''' Follows the upload pattern for maintenance inserts, with the same credentials, ratings table
    ''' and importNumber.
    ''' </summary>
    Public Function UploadMaintenanceInserts(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadMaintenanceInsertsRequest = New SignRate.UploadMaintenanceInsertsRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadMaintenanceInsertsResponse = CType(Me, SignRate.ISignRateService).UploadMaintenanceInserts(inValue)
        Return retVal.UploadMaintenanceInsertsResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadMaintenanceUpdates(ByVal request As SignRate.UploadMaintenanceUpdatesRequest) As SignRate.UploadMaintenanceUpdatesResponse Implements SignRate.ISignRateService.UploadMaintenanceUpdates
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadMaintenanceUpdates(request)
    End Function

    ''' <summary>
    ''' Follows the upload pattern for maintenance updates.
    ''' </summary>
    Public Function UploadMaintenanceUpdates(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadMaintenanceUpdatesRequest = New SignRate.UploadMaintenanceUpdatesRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadMaintenanceUpdatesResponse = CType(Me, SignRate.ISignRateService).UploadMaintenanceUpdates(inValue)
        Return retVal.UploadMaintenanceUpdatesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadMaintenanceDeletes(ByVal request As SignRate.UploadMaintenanceDeletesRequest) As SignRate.UploadMaintenanceDeletesResponse Implements SignRate.ISignRateService.UploadMaintenanceDeletes
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadMaintenanceDeletes(request)
    End Function

    ''' <summary>
    ''' Follows the upload pattern for maintenance deletes, the last of the nine uploads.
    ''' </summary>
    Public Function UploadMaintenanceDeletes(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadMaintenanceDeletesRequest = New SignRate.UploadMaintenanceDeletesRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ratings = ratings
        inValue.importNumber = importNumber
        Dim retVal As SignRate.UploadMaintenanceDeletesResponse = CType(Me, SignRate.ISignRateService).UploadMaintenanceDeletes(inValue)
        Return retVal.UploadMaintenanceDeletesResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function ValidateUser(ByVal request As SignRate.ValidateUserRequest) As SignRate.ValidateUserResponse Implements SignRate.ISignRateService.ValidateUser
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.ValidateUser(request)
    End Function

    ''' <summary>
    ''' Returns only the Boolean. False is a normal reply, while a failed call throws instead of
    ''' returning False, so callers must handle both outcomes.
    ''' </summary>
    Public Function ValidateUser(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String) As Boolean
        Dim inValue As SignRate.ValidateUserRequest = New SignRate.ValidateUserRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        Dim retVal As SignRate.ValidateUserResponse = CType(Me, SignRate.ISignRateService).ValidateUser(inValue)
        ' The client adds no caching: every check makes a new round trip to the service.
        Return retVal.ValidateUserResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function GetDownloadFilters(ByVal request As SignRate.GetDownloadFiltersRequest) As SignRate.GetDownloadFiltersResponse Implements SignRate.ISignRateService.GetDownloadFilters
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.GetDownloadFilters(request)
    End Function

    ''' <summary>
    ''' Takes the credential-only shape and returns whatever DataSet the service sends back.
    ''' </summary>
    Public Function GetDownloadFilters(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String) As System.Data.DataSet
        Dim inValue As SignRate.GetDownloadFiltersRequest = New SignRate.GetDownloadFiltersRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        Dim retVal As SignRate.GetDownloadFiltersResponse = CType(Me, SignRate.ISignRateService).GetDownloadFilters(inValue)
        Return retVal.GetDownloadFiltersResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function UploadImportNumber(ByVal request As SignRate.UploadImportNumberRequest) As SignRate.UploadImportNumberResponse Implements SignRate.ISignRateService.UploadImportNumber
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.UploadImportNumber(request)
    End Function

    ''' <summary>
    ''' Unlike the row uploads, this sends only the import number with no DataTable, yet it still
    ''' returns a ProcessingErrors array in the same way.
    ''' </summary>
    Public Function UploadImportNumber(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ImportNumber As String) As SignRate.ProcessingErrors()
        Dim inValue As SignRate.UploadImportNumberRequest = New SignRate.UploadImportNumberRequest()
        inValue.adminUnitLicenseID = adminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ImportNumber = ImportNumber
        Dim retVal As SignRate.UploadImportNumberResponse = CType(Me, SignRate.ISignRateService).UploadImportNumber(inValue)
        ' Returns the error array from the response; Nothing is not replaced by an empty array.
        Return retVal.UploadImportNumberResult
    End Function

    <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)> _
    Public Function ValidateImportNumber(ByVal request As SignRate.ValidateImportNumberRequest) As SignRate.ValidateImportNumberResponse Implements SignRate.ISignRateService.ValidateImportNumber
        ' Forwards the request message to the channel unchanged.
        Return MyBase.Channel.ValidateImportNumber(request)
    End Function

    ''' <summary>
    ''' Parameter casing differs from UploadImportNumber so that each wrapper matches its own
    ''' request member names. The client enforces no order between validating an import number,
    ''' registering it and uploading rows under it.
    ''' </summary>
    Public Function ValidateImportNumber(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ImportNumber As String) As Boolean
        Dim inValue As SignRate.ValidateImportNumberRequest = New SignRate.ValidateImportNumberRequest()
        inValue.AdminUnitLicenseID = AdminUnitLicenseID
        inValue.userID = userID
        inValue.password = password
        inValue.ImportNumber = ImportNumber
        Dim retVal As SignRate.ValidateImportNumberResponse = CType(Me, SignRate.ISignRateService).ValidateImportNumber(inValue)
        ' Returns the Boolean from the reply; a failed call throws before this line is reached.
        Return retVal.ValidateImportNumberResult
    End Function
End Class
