' Calls a remote SOAP operation that changes a user's password, sending the current credentials, a
' machine name and the new password, and returns a Long result code. The filewsdl proxy takes its
' endpoint from application settings and exposes a blocking call and an event-based asynchronous
' call. Both calls share one lazily created completion callback. A private flag tracks whether
' default credentials were enabled automatically for a local endpoint, so that moving to a remote
' endpoint can undo that. ServerChangePasswordCompletedEventArgs hands the reply to event
' subscribers.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerChangePassword
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Set once, on the first asynchronous call, then reused for every later call.
        ''' </summary>
        Private ServerChangePasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays false only while credentials were enabled automatically in the constructor;
        ''' setting UseDefaultCredentials directly makes it true for good.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerChangePassword_filewsdl
            ' Because the UseDefaultCredentials setter marks the flag true, the next assignment
            ' must follow it so the local-endpoint choice is recorded as automatic.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Remote endpoints are treated as an explicit choice, which stops the Url setter
                ' from ever changing credentials.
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
        
        Public Event ServerChangePasswordCompleted As ServerChangePasswordCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerChangePassword", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerChangePassword(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal newPassword As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' The four arguments are passed in the operation's order. The reply's first element is
            ' the rc code, cast to Long.
            Dim results() As Object = Me.Invoke("ServerChangePassword", New Object() {username, password, computername, newPassword})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerChangePasswordAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal newPassword As String)
            Me.ServerChangePasswordAsync(username, password, computername, newPassword, Nothing)
        End Sub
        
        Public Overloads Sub ServerChangePasswordAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal newPassword As String, ByVal userState As Object)
            If (Me.ServerChangePasswordOperationCompleted Is Nothing) Then
                Me.ServerChangePasswordOperationCompleted = AddressOf Me.OnServerChangePasswordOperationCompleted
            End If
            ' userState is returned in the completion arguments and is the key that CancelAsync
            ' uses to find this call.
            Me.InvokeAsync("ServerChangePassword", New Object() {username, password, computername, newPassword}, Me.ServerChangePasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerChangePasswordOperationCompleted(ByVal arg As Object)
            ' The check reads the event's backing delegate and skips all work when nobody listens.
            If (Not (Me.ServerChangePasswordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerChangePasswordCompleted(Me, New ServerChangePasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
    Public Delegate Sub ServerChangePasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ServerChangePasswordCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerChangePasswordCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Rethrows the call's error or signals cancellation before results(0) is touched,
                ' since a failed or cancelled call has no usable result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
End Namespace
