
''' <summary>
''' Carries one batch of new ratings. The three upload requests share the same five fields, so
''' only WrapperName decides which service operation receives the table. If a copy keeps the
''' wrong name, its rows go to the wrong operation.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceInserts", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceInsertsRequest
    
    ''' <summary>
    ''' No Name is given, so the XML element takes the field name exactly, case included.
    ''' Renaming the field changes the message on the wire. As an Integer it is always sent, and
    ''' an unset value goes out as 0.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    ''' <summary>
    ''' With IsNullable set, Nothing is written as an element marked xsi:nil rather than left
    ''' out, so the element is always present in the body.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' A DataTable must have a TableName to be written as XML. An unnamed table makes
    ''' serialization throw before anything is sent. An empty table that has a name is still
    ''' sent, along with its schema.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=3),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public ratings As System.Data.DataTable
    
    ''' <summary>
    ''' WCF writes body members in ascending Order, so this one comes last inside the wrapper.
    ''' Changing a number reorders the elements the service receives.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=4),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public importNumber As String
    
    ''' <summary>
    ''' Deserialization needs a parameterless constructor. Every field starts at its default: 0
    ''' for the license ID and Nothing for the rest.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Each argument is stored as given with no checks, so a Nothing argument is sent as a nil
    ''' element.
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
''' Same layout as the inserts request. WrapperName routes this table to the update operation.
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
''' Same layout again. Here the table holds the ratings to delete.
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateUser", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateUserRequest
    
    ''' <summary>
    ''' This field is capitalised, unlike adminUnitLicenseID in the upload requests. The element
    ''' name follows the field, so each spelling has to stay as it is.
    ''' </summary>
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
''' The reply is wrapped in a ValidateUserResponse element in the same namespace, and that
''' element holds the single result member.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateUserResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateUserResponse
    
    ''' <summary>
    ''' A Boolean cannot be nil. A response built with the parameterless constructor reads
    ''' False.
    ''' </summary>
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public ValidateUserResult As Boolean
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal ValidateUserResult As Boolean)
        MyBase.New
        Me.ValidateUserResult = ValidateUserResult
    End Sub
End Class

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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="GetDownloadFiltersResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class GetDownloadFiltersResponse
    
    ''' <summary>
    ''' This element is nillable, so the DataSet may arrive as Nothing. Check it before reading
    ''' tables from it.
    ''' </summary>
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
''' Sends only the login fields and the batch number, with no rating table.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadImportNumber", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadImportNumberRequest
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0)>  _
    Public adminUnitLicenseID As Integer
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=1),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public userID As String
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=2),  _
     System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public password As String
    
    ''' <summary>
    ''' The field here is ImportNumber, while the upload requests use importNumber. The element
    ''' names differ by case to match.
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
''' Carries the batch number for the service to check. The answer comes back in
''' ValidateImportNumberResponse.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateImportNumber", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateImportNumberRequest
    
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

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="ValidateImportNumberResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class ValidateImportNumberResponse
    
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
