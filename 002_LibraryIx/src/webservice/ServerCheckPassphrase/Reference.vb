Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerCheckPassphrase
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for asynchronous calls. It is created the first time an async call
        ''' is made and reused for every later call.
        ''' </summary>
        Private ServerCheckPassphraseOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned on default credentials for a local address. Any
        ''' assignment through the shadowed UseDefaultCredentials property sets it to true, and the
        ''' Url setter honours that.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter, so the credential check there
            ' also applies to the configured address.
            Me.Url = My.MySettings.Default.BackupIx_webservice_ServerCheckPassphrase_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The shadowed setter marks the choice explicit, so the reset on the next line
                ' must follow it.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote start leaves credentials under the caller's control.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Turns off default credentials only if they were enabled automatically for a
                ' local address and the new address is remote, so Windows credentials are not sent
                ' off the machine.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base address is replaced only after the check, because the check must read
                ' the old address from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows, not Overrides: a base-class reference skips the flag update.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once the flag is true, a later switch to a remote address no longer clears the
                ' value chosen here.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerCheckPassphraseCompleted As ServerCheckPassphraseCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerCheckPassphrase", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerCheckPassphrase(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' Arguments must stay in the service's RPC parameter order. The rc return code comes
            ' back as the first result.
            Dim results() As Object = Me.Invoke("ServerCheckPassphrase", New Object() {username, password, computerName, encryptedComputerName})
            ' The rc element is converted to Long. A result that cannot be converted throws at
            ' this cast.
            Return CType(results(0),Long)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so this call cannot be told apart from others in the
        ''' completed event or cancelled by a state value.
        ''' </summary>
        Public Overloads Sub ServerCheckPassphraseAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String)
            Me.ServerCheckPassphraseAsync(username, password, computerName, encryptedComputerName, Nothing)
        End Sub
        
        Public Overloads Sub ServerCheckPassphraseAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String, ByVal userState As Object)
            If (Me.ServerCheckPassphraseOperationCompleted Is Nothing) Then
                Me.ServerCheckPassphraseOperationCompleted = AddressOf Me.OnServerCheckPassphraseOperationCompleted
            End If
            ' The base class calls the stored callback when the call finishes. That callback turns
            ' the raw results into the typed event below.
            Me.InvokeAsync("ServerCheckPassphrase", New Object() {username, password, computerName, encryptedComputerName}, Me.ServerCheckPassphraseOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerCheckPassphraseOperationCompleted(ByVal arg As Object)
            ' The event fires only when a handler is attached.
            If (Not (Me.ServerCheckPassphraseCompletedEvent) Is Nothing) Then
                ' The callback argument is cast to InvokeCompletedEventArgs. Its results, error,
                ' cancel flag and user state are copied into the typed arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerCheckPassphraseCompleted(Me, New ServerCheckPassphraseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancellation is matched by the userState that was passed to ServerCheckPassphraseAsync.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed address throws UriFormatException.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handler signature for ServerCheckPassphraseCompleted. The arguments carry the typed rc
    ''' result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerCheckPassphraseCompletedEventHandler(ByVal sender As Object, ByVal e As ServerCheckPassphraseCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerCheckPassphraseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results from the asynchronous invoke. Index 0 holds the rc value.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly creates it, here the completion callback.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Throws when the call failed or was cancelled, so results(0) is read only after a
                ' successful call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
End Namespace
