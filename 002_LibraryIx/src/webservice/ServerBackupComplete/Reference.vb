' Calls the remote ServerBackupComplete SOAP operation, which takes a user name, password,
' computer name and file count and answers with a Long named rc. The filewsdl proxy reads its
' endpoint from application settings. It sends the call either blocking through
' ServerBackupComplete or through ServerBackupCompleteAsync, which reports the outcome via the
' ServerBackupCompleteCompleted event with a ServerBackupCompleteCompletedEventArgs. Url and
' UseDefaultCredentials share a flag, so default credentials turned on for a localhost endpoint
' are turned off again when the endpoint moves elsewhere, unless the caller set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerBackupComplete
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused afterwards; it routes every completion
        ''' to OnServerBackupCompleteOperationCompleted.
        ''' </summary>
        Private ServerBackupCompleteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were chosen because the endpoint was local; the
        ''' caller's own setting, or a non-local endpoint at construction, makes it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerBackupComplete_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because the UseDefaultCredentials setter
                ' marks the flag true; resetting it records that the local endpoint, not the
                ' caller, made the choice.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerBackupCompleteCompleted As ServerBackupCompleteCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerBackupComplete", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerBackupComplete(ByVal username As String, ByVal password As String, ByVal computername As String, <System.Xml.Serialization.SoapElementAttribute(DataType:="integer")> ByVal filesSent As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' filesSent is a String but is serialized with the XML integer type, so it should hold
            ' only digits; the first result element is the rc value.
            Dim results() As Object = Me.Invoke("ServerBackupComplete", New Object() {username, password, computername, filesSent})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerBackupCompleteAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal filesSent As String)
            Me.ServerBackupCompleteAsync(username, password, computername, filesSent, Nothing)
        End Sub
        
        Public Overloads Sub ServerBackupCompleteAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal filesSent As String, ByVal userState As Object)
            If (Me.ServerBackupCompleteOperationCompleted Is Nothing) Then
                Me.ServerBackupCompleteOperationCompleted = AddressOf Me.OnServerBackupCompleteOperationCompleted
            End If
            Me.InvokeAsync("ServerBackupComplete", New Object() {username, password, computername, filesSent}, Me.ServerBackupCompleteOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerBackupCompleteOperationCompleted(ByVal arg As Object)
            ' With no handler attached the completed result is simply dropped.
            If (Not (Me.ServerBackupCompleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerBackupCompleteCompleted(Me, New ServerBackupCompleteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerBackupCompleteCompletedEventHandler(ByVal sender As Object, ByVal e As ServerBackupCompleteCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerBackupCompleteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Throws if the call failed or was cancelled, so results(0) is read only after a
                ' successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
End Namespace
