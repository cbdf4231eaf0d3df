' Declares the service contract the client uses to fetch road log, reference point, sign post,
' sign plate, maintenance and lookup data and to send local changes back. Every operation takes
' one request object and returns one response object from the SignRate namespace, and is
' serialized with XmlSerializer instead of the default data-contract serializer. Uploads are split
' per entity into separate insert, update and delete calls, next to calls for user validation and
' import numbers. ConfigurationName is the name an endpoint's contract setting in the
' configuration file must use to bind to this interface.
Option Strict On
Option Explicit On


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://SignRateService", ConfigurationName:="ISignRateService")>  _
Public Interface ISignRateService
    
    ''' <summary>
    ''' Action and ReplyAction follow one pattern: the service namespace, then /ISignRateService/,
    ''' then the operation name, with Response added for the reply, so GetRoadLog replies with
    ''' .../ISignRateService/GetRoadLogResponse. WCF dispatches on these strings, so they must match
    ''' the service exactly, and renaming an operation without updating them breaks the call.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetRoadLog", ReplyAction:="http://SignRateService/ISignRateService/GetRoadLogResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetRoadLog(ByVal request As SignRate.GetRoadLogRequest) As SignRate.GetRoadLogResponse
    
    ''' <summary>
    ''' XmlSerializerFormat is set per operation, so an operation added without it falls back to the
    ''' data-contract serializer and its messages no longer match the XML the service expects.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetMaintenanceIDs", ReplyAction:="http://SignRateService/ISignRateService/GetMaintenanceIDsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetMaintenanceIDs(ByVal request As SignRate.GetMaintenanceIDsRequest) As SignRate.GetMaintenanceIDsResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetReferencePoints", ReplyAction:="http://SignRateService/ISignRateService/GetReferencePointsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetReferencePoints(ByVal request As SignRate.GetReferencePointsRequest) As SignRate.GetReferencePointsResponse
    
    ''' <summary>
    ''' Sign posts and sign plates are fetched by separate operations, each with its own request
    ''' type, so a client that needs both makes two round trips.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetSignPosts", ReplyAction:="http://SignRateService/ISignRateService/GetSignPostsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetSignPosts(ByVal request As SignRate.GetSignPostsRequest) As SignRate.GetSignPostsResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetSignPlates", ReplyAction:="http://SignRateService/ISignRateService/GetSignPlatesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetSignPlates(ByVal request As SignRate.GetSignPlatesRequest) As SignRate.GetSignPlatesResponse
    
    ''' <summary>
    ''' GetMaintenanceIDs and GetMaintenance are independent operations; the contract itself does
    ''' not require one to be called before the other.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetMaintenance", ReplyAction:="http://SignRateService/ISignRateService/GetMaintenanceResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetMaintenance(ByVal request As SignRate.GetMaintenanceRequest) As SignRate.GetMaintenanceResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetLookups", ReplyAction:="http://SignRateService/ISignRateService/GetLookupsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetLookups(ByVal request As SignRate.GetLookupsRequest) As SignRate.GetLookupsResponse
    
    ''' <summary>
    ''' Each entity has three upload operations, one per kind of change; the contract imposes no
    ''' order among the insert, update and delete calls, so any order the data needs must be kept by
    ''' the caller.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadSignPostInserts", ReplyAction:="http://SignRateService/ISignRateService/UploadSignPostInsertsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadSignPostInserts(ByVal request As SignRate.UploadSignPostInsertsRequest) As SignRate.UploadSignPostInsertsResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadSignPostUpdates", ReplyAction:="http://SignRateService/ISignRateService/UploadSignPostUpdatesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadSignPostUpdates(ByVal request As SignRate.UploadSignPostUpdatesRequest) As SignRate.UploadSignPostUpdatesResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadSignPostDeletes", ReplyAction:="http://SignRateService/ISignRateService/UploadSignPostDeletesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadSignPostDeletes(ByVal request As SignRate.UploadSignPostDeletesRequest) As SignRate.UploadSignPostDeletesResponse
    
    ''' <summary>
    ''' The sign plate uploads mirror the sign post ones: three calls, each with its own request and
    ''' response type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadSignPlateInserts", ReplyAction:="http://SignRateService/ISignRateService/UploadSignPlateInsertsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadSignPlateInserts(ByVal request As SignRate.UploadSignPlateInsertsRequest) As SignRate.UploadSignPlateInsertsResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadSignPlateUpdates", ReplyAction:="http://SignRateService/ISignRateService/UploadSignPlateUpdatesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadSignPlateUpdates(ByVal request As SignRate.UploadSignPlateUpdatesRequest) As SignRate.UploadSignPlateUpdatesResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadSignPlateDeletes", ReplyAction:="http://SignRateService/ISignRateService/UploadSignPlateDeletesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadSignPlateDeletes(ByVal request As SignRate.UploadSignPlateDeletesRequest) As SignRate.UploadSignPlateDeletesResponse
    
    ''' <summary>
    ''' Maintenance changes use the same three-call split as sign posts and plates.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadMaintenanceInserts", ReplyAction:="http://SignRateService/ISignRateService/UploadMaintenanceInsertsResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadMaintenanceInserts(ByVal request As SignRate.UploadMaintenanceInsertsRequest) As SignRate.UploadMaintenanceInsertsResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadMaintenanceUpdates", ReplyAction:="http://SignRateService/ISignRateService/UploadMaintenanceUpdatesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadMaintenanceUpdates(ByVal request As SignRate.UploadMaintenanceUpdatesRequest) As SignRate.UploadMaintenanceUpdatesResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadMaintenanceDeletes", ReplyAction:="http://SignRateService/ISignRateService/UploadMaintenanceDeletesResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadMaintenanceDeletes(ByVal request As SignRate.UploadMaintenanceDeletesRequest) As SignRate.UploadMaintenanceDeletesResponse
    
    ''' <summary>
    ''' ValidateUser is an ordinary request/response operation; nothing in this contract makes other
    ''' operations depend on its result.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/ValidateUser", ReplyAction:="http://SignRateService/ISignRateService/ValidateUserResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function ValidateUser(ByVal request As SignRate.ValidateUserRequest) As SignRate.ValidateUserResponse
    
    ''' <summary>
    ''' No operation here is one-way, so every call, including this one, blocks until its response
    ''' message arrives.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/GetDownloadFilters", ReplyAction:="http://SignRateService/ISignRateService/GetDownloadFiltersResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function GetDownloadFilters(ByVal request As SignRate.GetDownloadFiltersRequest) As SignRate.GetDownloadFiltersResponse
    
    ''' <summary>
    ''' UploadImportNumber and ValidateImportNumber each carry their own Action string; renaming
    ''' either changes that string and breaks callers built against the old name.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/UploadImportNumber", ReplyAction:="http://SignRateService/ISignRateService/UploadImportNumberResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function UploadImportNumber(ByVal request As SignRate.UploadImportNumberRequest) As SignRate.UploadImportNumberResponse
    
    <System.ServiceModel.OperationContractAttribute(Action:="http://SignRateService/ISignRateService/ValidateImportNumber", ReplyAction:="http://SignRateService/ISignRateService/ValidateImportNumberResponse"),  _
     System.ServiceModel.XmlSerializerFormatAttribute()>  _
    Function ValidateImportNumber(ByVal request As SignRate.ValidateImportNumberRequest) As SignRate.ValidateImportNumberResponse
    
End Interface
