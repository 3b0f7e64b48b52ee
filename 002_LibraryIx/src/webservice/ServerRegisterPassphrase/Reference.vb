' Provides a SOAP client for the ServerRegisterPassphrase RPC in namespace urn:filewsdl, which
' sends the computer name in both plain and encrypted form and returns the Long "rc" value. The
' endpoint comes from application settings when the object is built. Default credentials are
' enabled automatically only for a local endpoint, meaning localhost on a port of 1024 or higher.
' The private flag useDefaultCredentialsSetExplicitly tells the shadowed Url setter whether it may
' switch those credentials off again. Asynchronous calls complete through one lazily created
' callback that raises ServerRegisterPassphraseCompleted.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerRegisterPassphrase
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private ServerRegisterPassphraseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when credentials were set automatically for a local endpoint. Any assignment
        ''' through UseDefaultCredentials makes it True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.LibraryIx.My.MySettings.Default.BackupIx_webservice_ServerRegisterPassphrase_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Undoes the True that the shadowed setter just stored, so these credentials still
                ' count as automatic.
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
                ' Drops default credentials only on a move from a local endpoint to a non-local
                ' one, and only while they are still automatic. A move from localhost on port 9000
                ' to a remote host clears them.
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
                ' From here on, Url changes leave the credential setting as the caller chose it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerRegisterPassphraseCompleted As ServerRegisterPassphraseCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerRegisterPassphrase", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerRegisterPassphrase(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' Argument order must match the RPC signature. The first result is the "rc" element,
            ' converted to Long.
            Dim results() As Object = Me.Invoke("ServerRegisterPassphrase", New Object() {username, password, computerName, encryptedComputerName})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerRegisterPassphraseAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String)
            Me.ServerRegisterPassphraseAsync(username, password, computerName, encryptedComputerName, Nothing)
        End Sub
        
        Public Overloads Sub ServerRegisterPassphraseAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String, ByVal userState As Object)
            ' The delegate is created once and reused by every later asynchronous call on this
            ' instance.
            If (Me.ServerRegisterPassphraseOperationCompleted Is Nothing) Then
                Me.ServerRegisterPassphraseOperationCompleted = AddressOf Me.OnServerRegisterPassphraseOperationCompleted
            End If
            ' userState comes back in the completion event and is the key CancelAsync uses for
            ' this call.
            Me.InvokeAsync("ServerRegisterPassphrase", New Object() {username, password, computerName, encryptedComputerName}, Me.ServerRegisterPassphraseOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerRegisterPassphraseOperationCompleted(ByVal arg As Object)
            ' Nothing is raised, and no event arguments are built, when no handler is attached to
            ' the event's backing delegate.
            If (Not (Me.ServerRegisterPassphraseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerRegisterPassphraseCompleted(Me, New ServerRegisterPassphraseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with this same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for host "localhost", in any case, on port 1024 or above. Nothing
        ''' returns False, and a string that cannot be parsed as an absolute URI makes the Uri
        ''' constructor throw.
        ''' </summary>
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
    
    ''' <summary>
    ''' Handlers receive the client as sender and read the Long outcome, error or cancellation from
    ''' e.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerRegisterPassphraseCompletedEventHandler(ByVal sender As Object, ByVal e As ServerRegisterPassphraseCompletedEventArgs)
End Namespace
