' The replies of the upload operations: each is wrapped in an <Op>Response element in the
' service's namespace and holds the ProcessingErrors of the rows that failed (empty when all went in).

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPostInsertsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPostInsertsResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadSignPostInsertsResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadSignPostInsertsResult() As ProcessingErrors)
        MyBase.New
        Me.UploadSignPostInsertsResult = UploadSignPostInsertsResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPostUpdatesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPostUpdatesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadSignPostUpdatesResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadSignPostUpdatesResult() As ProcessingErrors)
        MyBase.New
        Me.UploadSignPostUpdatesResult = UploadSignPostUpdatesResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPostDeletesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPostDeletesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadSignPostDeletesResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadSignPostDeletesResult() As ProcessingErrors)
        MyBase.New
        Me.UploadSignPostDeletesResult = UploadSignPostDeletesResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPlateInsertsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPlateInsertsResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadSignPlateInsertsResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadSignPlateInsertsResult() As ProcessingErrors)
        MyBase.New
        Me.UploadSignPlateInsertsResult = UploadSignPlateInsertsResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPlateUpdatesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPlateUpdatesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadSignPlateUpdatesResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadSignPlateUpdatesResult() As ProcessingErrors)
        MyBase.New
        Me.UploadSignPlateUpdatesResult = UploadSignPlateUpdatesResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadSignPlateDeletesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadSignPlateDeletesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadSignPlateDeletesResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadSignPlateDeletesResult() As ProcessingErrors)
        MyBase.New
        Me.UploadSignPlateDeletesResult = UploadSignPlateDeletesResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceInsertsResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceInsertsResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadMaintenanceInsertsResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadMaintenanceInsertsResult() As ProcessingErrors)
        MyBase.New
        Me.UploadMaintenanceInsertsResult = UploadMaintenanceInsertsResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceUpdatesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceUpdatesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadMaintenanceUpdatesResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadMaintenanceUpdatesResult() As ProcessingErrors)
        MyBase.New
        Me.UploadMaintenanceUpdatesResult = UploadMaintenanceUpdatesResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadMaintenanceDeletesResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadMaintenanceDeletesResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadMaintenanceDeletesResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadMaintenanceDeletesResult() As ProcessingErrors)
        MyBase.New
        Me.UploadMaintenanceDeletesResult = UploadMaintenanceDeletesResult
    End Sub
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "3.0.0.0"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ServiceModel.MessageContractAttribute(WrapperName:="UploadImportNumberResponse", WrapperNamespace:="http://SignRateService", IsWrapped:=true)>  _
Public Class UploadImportNumberResponse
    
    <System.ServiceModel.MessageBodyMemberAttribute(Namespace:="http://SignRateService", Order:=0),  _
     System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
     System.Xml.Serialization.XmlArrayItemAttribute([Namespace]:="http://schemas.datacontract.org/2004/07/SignRateServiceLibrary")>  _
    Public UploadImportNumberResult() As ProcessingErrors
    
    Public Sub New()
        MyBase.New
    End Sub
    
    Public Sub New(ByVal UploadImportNumberResult() As ProcessingErrors)
        MyBase.New
        Me.UploadImportNumberResult = UploadImportNumberResult
    End Sub
End Class
