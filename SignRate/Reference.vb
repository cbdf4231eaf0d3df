' Defines the request and response message shapes a client uses to call a remote service over WCF.
' Each operation has a Request class whose public fields become the body of the outgoing message,
' and several have a Response class holding a single result. Every request starts with the same
' license number, user ID and password, then adds operation-specific values such as a date range,
' filter strings, an ID string, or a DataTable of rows plus an import number. Each Get response
' holds a DataSet and the two Validate responses hold a Boolean, while ProcessingErrors is a
' separate XML-serializable class with an ID, a flag and two message strings. Option Strict Off
' permits implicit narrowing conversions and late binding across the file, while Option Explicit
' On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.ServiceModel
Imports System.Xml.Serialization


''' <summary>
''' Body of the GetMaintenanceIDs call. IsWrapped:=True puts all body members inside one element
''' named by WrapperName in the service namespace, so the service reads them as children of
''' GetMaintenanceIDs rather than as separate top-level parts. Changing WrapperName, the namespace
''' or IsWrapped changes the wire shape, and the service would no longer match it.
''' DebuggerStepThrough makes the debugger step over these members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetMaintenanceIDs", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetMaintenanceIDsRequest
    
    ''' <summary>
    ''' Order fixes each member's position inside the wrapper, running 0 to 4 here. A new member
    ''' needs its own Order value rather than reusing one. As a value type the license number is
    ''' always written, and a request built with the parameterless constructor sends 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    ''' <summary>
    ''' IsNullable:=True takes effect when XmlSerializer handles the operation. A Nothing userID is
    ''' then written as an element marked nil instead of being dropped, so the member keeps its
    ''' ordered slot.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    ''' <summary>
    ''' Same nil handling as userID. The password travels as an ordinary string member of the
    ''' message body.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' Date is a value type and cannot be Nothing, so no IsNullable setting appears here. If left
    ''' unset through the parameterless constructor, both BeginDate and EndDate go out as
    ''' Date.MinValue, so callers wanting a real range must set both. Nothing in this class compares
    ''' the two dates.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3)>  _
    Public BeginDate As Date
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4)>  _
    Public EndDate As Date
    
    ''' <summary>
    ''' Gives serializers and callers an empty instance whose public fields are then filled one by
    ''' one.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Fills every body member at once, taking the arguments in the same sequence as the members'
    ''' Order values.
    ''' </summary>
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal BeginDate As Date, ByVal EndDate As Date)
        MyBase.New
        ' Each parameter shares its name with the field it sets, so inside this constructor the
        ' bare name means the parameter. The Me. qualifier is what reaches the field; without it
        ' the parameter would be assigned to itself and the field would keep its default.
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.BeginDate = BeginDate
        Me.EndDate = EndDate
    End Sub
End Class

''' <summary>
''' Reply to GetMaintenanceIDs, read from an element named GetMaintenanceIDsResponse that wraps a
''' single body member.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetMaintenanceIDsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetMaintenanceIDsResponse
    
    ''' <summary>
    ''' The rows arrive as a DataSet, whose schema and data travel together inside the message. A
    ''' nil element leaves this field Nothing, so callers should test for Nothing before reading
    ''' tables from it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetMaintenanceIDsResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Stores the given DataSet reference as the result; the object is shared, not copied.
    ''' </summary>
    Public Sub New(ByVal GetMaintenanceIDsResult As System.Data.DataSet)
        MyBase.New
        Me.GetMaintenanceIDsResult = GetMaintenanceIDsResult
    End Sub
End Class

''' <summary>
''' Request for GetReferencePoints. It carries only the three credential members, with nothing else
''' to narrow the result.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetReferencePoints", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetReferencePointsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Sets the three members in their Order 0 to 2 sequence, using the same Me. qualification as
    ''' the other constructors.
    ''' </summary>
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
    End Sub
End Class

''' <summary>
''' Reply to GetReferencePoints. The body member takes its element name from the field, so the
''' result element is GetReferencePointsResult inside the GetReferencePointsResponse wrapper.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetReferencePointsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetReferencePointsResponse
    
    ''' <summary>
    ''' Nothing when the service sent a nil element; otherwise the DataSet with whatever tables the
    ''' service put in it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetReferencePointsResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetReferencePointsResult As System.Data.DataSet)
        MyBase.New
        Me.GetReferencePointsResult = GetReferencePointsResult
    End Sub
End Class

''' <summary>
''' Request for GetSignPosts, which adds one string filter at Order 3 after the shared credentials.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSignPosts", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetSignPostsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' The filter is passed through as an opaque string and is neither parsed nor validated here.
    ''' Nothing is sent as a nil element while an empty string is sent as an empty element, so the
    ''' two reach the service as different XML.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public MaintDistFilter As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The filter is the fourth argument, matching its Order 3 position in the body.
    ''' </summary>
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal MaintDistFilter As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.MaintDistFilter = MaintDistFilter
    End Sub
End Class

''' <summary>
''' Reply to GetSignPosts, carrying one DataSet member named GetSignPostsResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSignPostsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetSignPostsResponse
    
    ''' <summary>
    ''' Nothing when the reply element was nil; check before use.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetSignPostsResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetSignPostsResult As System.Data.DataSet)
        MyBase.New
        Me.GetSignPostsResult = GetSignPostsResult
    End Sub
End Class

''' <summary>
''' Request for GetSignPlates, with two independent string filters: plate type at Order 3 and plate
''' color at Order 4.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSignPlates", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetSignPlatesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' Sent unparsed as a nillable string, like the other filter members.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public SignPlateTypeFilter As String
    
    ''' <summary>
    ''' Both filters are plain strings, so swapping the type and color arguments in the constructor
    ''' call compiles and sends without any error raised here.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public SignPlateColorFilter As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The argument sequence is type filter, then color filter, matching their Order values 3 and
    ''' 4.
    ''' </summary>
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal SignPlateTypeFilter As String, ByVal SignPlateColorFilter As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.SignPlateTypeFilter = SignPlateTypeFilter
        Me.SignPlateColorFilter = SignPlateColorFilter
    End Sub
End Class

''' <summary>
''' Reply to GetSignPlates, read from the GetSignPlatesResponse wrapper.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetSignPlatesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetSignPlatesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetSignPlatesResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetSignPlatesResult As System.Data.DataSet)
        MyBase.New
        Me.GetSignPlatesResult = GetSignPlatesResult
    End Sub
End Class

''' <summary>
''' Request for GetMaintenance, which selects records through a single IDs string at Order 3.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetMaintenance", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetMaintenanceRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' IDs is one string, not a collection. Any list layout inside it is set by the caller and read
    ''' by the service; nothing in this class checks it.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public IDs As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The fourth argument becomes IDs as given, with no trimming or splitting.
    ''' </summary>
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal IDs As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.IDs = IDs
    End Sub
End Class

''' <summary>
''' Reply to GetMaintenance. The DataSet is Nothing if the service returned a nil element.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetMaintenanceResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetMaintenanceResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetMaintenanceResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetMaintenanceResult As System.Data.DataSet)
        MyBase.New
        Me.GetMaintenanceResult = GetMaintenanceResult
    End Sub
End Class

''' <summary>
''' Request for GetLookups, carrying only the credential members.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetLookups", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetLookupsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
    End Sub
End Class

''' <summary>
''' Reply to GetLookups, with one DataSet member named GetLookupsResult.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetLookupsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetLookupsResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetLookupsResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetLookupsResult As System.Data.DataSet)
        MyBase.New
        Me.GetLookupsResult = GetLookupsResult
    End Sub
End Class

''' <summary>
''' Unlike the message classes, this type is shaped for XmlSerializer. XmlType places it in a
''' data-contract-style namespace, Serializable allows formatter-based serialization, and each
''' property maps to one XML element in the Order given. DesignerCategory("code") keeps design tools
''' from opening it in a designer view.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("svcutil", "3.0.4506.2152"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary"),  _
 System.SerializableAttribute()>  _
Public Class ProcessingErrors
    Inherits Object
    
    ''' <summary>
    ''' Backing field for ErrorMessage. Like every property here, that property only stores and
    ''' returns its value.
    ''' </summary>
    Private errorMessageField As String
    
    ''' <summary>
    ''' Backing field for ID. It is paired with idFieldSpecified, which decides whether ID is
    ''' written at all.
    ''' </summary>
    Private idField As Integer
    
    ''' <summary>
    ''' Follows the XmlSerializer convention that a Boolean named after a property plus Specified
    ''' controls whether that property appears. When False the ID element is left out of the output;
    ''' when reading, the serializer sets it True only if an ID element was present.
    ''' </summary>
    Private idFieldSpecified As Boolean
    
    ''' <summary>
    ''' Backing field for IsPreProcessingError. Its presence in XML is governed by
    ''' isPreProcessingErrorFieldSpecified.
    ''' </summary>
    Private isPreProcessingErrorField As Boolean
    
    ''' <summary>
    ''' Presence flag for IsPreProcessingError under the same Specified convention as
    ''' idFieldSpecified.
    ''' </summary>
    Private isPreProcessingErrorFieldSpecified As Boolean
    
    ''' <summary>
    ''' Backing field for PreProcessingErrorMessage.
    ''' </summary>
    Private preProcessingErrorMessageField As String
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=0)>  _
    Public Property ErrorMessage() As String
        Get
            ' ErrorMessage is nillable, so Nothing is written as a nil element in first position
            ' instead of being left out.
            Return Me.errorMessageField
        End Get
        Set
            Me.errorMessageField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
    Public Property ID() As Integer
        Get
            ' For example, with ID set to 42 but IDSpecified left False, serialization writes no
            ' ID element. A reader of that XML then sees IDSpecified False and ID 0, so setting ID
            ' alone is not enough; IDSpecified must also be True.
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property IDSpecified() As Boolean
        Get
            ' XmlIgnore keeps this flag out of the XML itself; it only decides whether the ID
            ' element appears.
            Return Me.idFieldSpecified
        End Get
        Set
            Me.idFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
    Public Property IsPreProcessingError() As Boolean
        Get
            ' Same Specified rule as ID. If IsPreProcessingErrorSpecified is True a False value is
            ' written as an explicit false element, and if it is False nothing is written. A
            ' reader therefore gets False for both an absent and a false flag, and must check the
            ' Specified property to tell them apart.
            Return Me.isPreProcessingErrorField
        End Get
        Set
            Me.isPreProcessingErrorField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property IsPreProcessingErrorSpecified() As Boolean
        Get
            ' Also excluded from the XML by XmlIgnore; it only steers whether IsPreProcessingError
            ' is written.
            Return Me.isPreProcessingErrorFieldSpecified
        End Get
        Set
            Me.isPreProcessingErrorFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true, Order:=3)>  _
    Public Property PreProcessingErrorMessage() As String
        Get
            ' Nillable like ErrorMessage, and last in element order at position 3.
            Return Me.preProcessingErrorMessageField
        End Get
        Set
            Me.preProcessingErrorMessageField = value
        End Set
    End Property
End Class

''' <summary>
''' First of nine upload requests with the same layout: the credentials, a DataTable of rows at
''' Order 3 and an import number at Order 4. Their license member is the lowercase
''' adminUnitLicenseID, unlike the Get requests. The element name comes from the field name and XML
''' names are case-sensitive, so renaming the field to match the Get requests would change the wire
''' name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPostInserts", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPostInsertsRequest
    
    ''' <summary>
    ''' Lowercase on purpose of the wire name: this spelling is the element the message carries.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' The DataTable is serialized with its schema and rows. A DataTable with no TableName cannot
    ''' be serialized and raises an error when the message is written. Nothing is sent as a nil
    ''' element.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    ''' <summary>
    ''' The import number is a plain string sent alongside the rows; its format is not checked here.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' The ratings argument is stored by reference, so changes made to that table before the
    ''' message is serialized appear in what is sent.
    ''' </summary>
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Shares the exact members and Order values of UploadSignPostInsertsRequest; on the wire only the
''' wrapper element name, UploadSignPostUpdates, sets the two apart.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPostUpdates", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPostUpdatesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Same five-member layout, wrapped as UploadSignPostDeletes. The rows in ratings are sent as a
''' DataTable exactly like the insert and update requests.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPostDeletes", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPostDeletesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Upload request for sign plate inserts, identical in members and Order to the sign post uploads.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPlateInserts", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPlateInsertsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Sign plate updates: same credentials, DataTable and import number, distinguished only by the
''' wrapper name.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPlateUpdates", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPlateUpdatesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Sign plate deletes, with the same member list and lowercase adminUnitLicenseID spelling as the
''' other uploads.
''' </summary>
<System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPlateDeletes", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPlateDeletesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Maintenance inserts use the same five members. Its attributes are listed in a different sequence
''' than the earlier classes, which has no effect on behavior.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceInserts", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceInsertsRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Maintenance updates: the DataTable in ratings still needs a TableName to serialize, as with
''' every upload request.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceUpdates", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceUpdatesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Last of the nine upload requests, wrapped as UploadMaintenanceDeletes with the same member
''' order.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceDeletes", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceDeletesRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ratings As System.Data.DataTable, ByVal importNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ratings = ratings
        Me.importNumber = importNumber
    End Sub
End Class

''' <summary>
''' Request for ValidateUser, carrying only the credentials. Its license member is the capitalized
''' AdminUnitLicenseID, matching the Get requests rather than the uploads.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateUser", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateUserRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
    End Sub
End Class

''' <summary>
''' Reply to ValidateUser, carrying a single Boolean.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateUserResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateUserResponse
    
    ''' <summary>
    ''' As a value type this member is never nil. A response built with the parameterless
    ''' constructor holds False, the same value a rejection would carry.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public ValidateUserResult As Boolean
    
    ''' <summary>
    ''' Leaves ValidateUserResult at False until it is set or read from a message.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal ValidateUserResult As Boolean)
        MyBase.New
        Me.ValidateUserResult = ValidateUserResult
    End Sub
End Class

''' <summary>
''' Request for GetDownloadFilters, carrying only the credentials.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDownloadFilters", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetDownloadFiltersRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
    End Sub
End Class

''' <summary>
''' Reply to GetDownloadFilters. Its DataSet is Nothing when the reply element was nil.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDownloadFiltersResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetDownloadFiltersResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public GetDownloadFiltersResult As System.Data.DataSet
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal GetDownloadFiltersResult As System.Data.DataSet)
        MyBase.New
        Me.GetDownloadFiltersResult = GetDownloadFiltersResult
    End Sub
End Class

''' <summary>
''' Request for UploadImportNumber, whose casing is mixed: the license member is the lowercase
''' adminUnitLicenseID while the fourth member is ImportNumber with a capital I, the reverse of the
''' upload requests' importNumber. Each element name follows its field exactly.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadImportNumber", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadImportNumberRequest
    
    ''' <summary>
    ''' The lowercase spelling is kept as the element name; it must not be aligned with the
    ''' capitalized one in the Get requests.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' Capitalized, unlike the importNumber member of the nine upload requests.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ImportNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal adminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ImportNumber As String)
        MyBase.New
        Me.adminUnitLicenseID = adminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ImportNumber = ImportNumber
    End Sub
End Class

''' <summary>
''' Request for ValidateImportNumber. It has the same four values as UploadImportNumberRequest, but
''' the license member is capitalized here and the call returns a Boolean.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateImportNumber", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateImportNumberRequest
    
    ''' <summary>
    ''' Capital A, unlike the adminUnitLicenseID of UploadImportNumberRequest.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public AdminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ImportNumber As String
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal AdminUnitLicenseID As Integer, ByVal userID As String, ByVal password As String, ByVal ImportNumber As String)
        MyBase.New
        Me.AdminUnitLicenseID = AdminUnitLicenseID
        Me.userID = userID
        Me.password = password
        Me.ImportNumber = ImportNumber
    End Sub
End Class

''' <summary>
''' Reply to ValidateImportNumber, carrying one Boolean member.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateImportNumberResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateImportNumberResponse
    
    ''' <summary>
    ''' Never nil, and False in a response built with the parameterless constructor.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public ValidateImportNumberResult As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal ValidateImportNumberResult As Boolean)
        MyBase.New
        Me.ValidateImportNumberResult = ValidateImportNumberResult
    End Sub
End Class
