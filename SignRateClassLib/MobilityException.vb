''' <summary>
''' Wraps an error with where it happened: the class, the method (with its arguments) and any
''' further state. It is handed to SignRateData.LogException, never thrown, so its trace is that of
''' the inner exception.
''' </summary>
Public Class MobilityException
    Inherits Exception

    Private _className As String
    Private _methodName As String
    Private _additionalInformation As String

    Public Sub New(ByVal message As String, ByVal innerException As Exception, ByVal className As String, ByVal methodName As String)
        Me.New(message, innerException, className, methodName, "")
    End Sub

    Public Sub New(ByVal message As String, ByVal innerException As Exception, ByVal className As String, ByVal methodName As String, ByVal additionalInformation As String)
        MyBase.New(message, innerException)
        _className = className
        _methodName = methodName
        _additionalInformation = additionalInformation
    End Sub

    Public ReadOnly Property ClassName() As String
        Get
            Return _className
        End Get
    End Property

    Public ReadOnly Property MethodName() As String
        Get
            Return _methodName
        End Get
    End Property

    Public ReadOnly Property AdditionalInformation() As String
        Get
            Return _additionalInformation
        End Get
    End Property

    Public Overrides ReadOnly Property StackTrace() As String
        Get
            Dim trace As String = String.Format("{0}.{1}", _className, _methodName)
            If _additionalInformation <> "" Then trace &= vbNewLine & _additionalInformation
            If InnerException IsNot Nothing Then trace &= vbNewLine & InnerException.Message & vbNewLine & InnerException.StackTrace
            Return trace
        End Get
    End Property
End Class
