' Client proxy for one SOAP RPC operation that sends four strings and returns a Long, either as a
' blocking call or as an event-based asynchronous call. The constructor takes the endpoint from
' application settings and turns on default credentials when IsLocalFileSystemWebService accepts
' that URL. The shadowed Url and UseDefaultCredentials properties share a private flag recording
' who set the credentials, so a later Url change clears only credentials the constructor turned
' on. Asynchronous calls go through InvokeAsync and a cached callback, and the callback wraps the
' reply in ServerRegisterUserComputerCompletedEventArgs for subscribers.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerRegisterUserComputer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused, so every InvokeAsync gets the same
        ''' delegate.
        ''' </summary>
        Private ServerRegisterUserComputerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only after the constructor turned credentials on for an accepted URL; any
        ''' assignment through UseDefaultCredentials sets it True, which stops the Url setter from
        ''' clearing them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerRegisterUserCompute_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must come after the assignment above, because the UseDefaultCredentials setter
                ' marks the flag True.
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
                ' All three tests must hold. For example, moving from an accepted URL to one on
                ' port 80 turns constructor-set credentials off, while a value a caller chose is
                ' kept.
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
        
        '''<remarks/>
        Public Event ServerRegisterUserComputerCompleted As ServerRegisterUserComputerCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerRegisterUserComputer", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerRegisterUserComputer(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal email As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' The arguments are sent in this order under an operation name decoded from the
            ' literal at each call; element 0 of the reply is converted to Long, and failures
            ' surface as exceptions from Invoke.
            Dim results() As Object = Me.Invoke(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBtTGHHzxUyMQFEXxTdNGyXwUGySYKPQJHnSYUFgdPdITLDMmKtXN6RwJR5GHHHARRaPM=="), New Object() {username, password, computerName, email})
            Return CType(results(0),Long)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ServerRegisterUserComputerAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal email As String)
            ' Passes Nothing as the user state, so this completion cannot be told apart from
            ' others by its state.
            Me.ServerRegisterUserComputerAsync(username, password, computerName, email, Nothing)
        End Sub
        
        Public Overloads Sub ServerRegisterUserComputerAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal email As String, ByVal userState As Object)
            If (Me.ServerRegisterUserComputerOperationCompleted Is Nothing) Then
                Me.ServerRegisterUserComputerOperationCompleted = AddressOf Me.OnServerRegisterUserComputerOperationCompleted
            End If
            Me.InvokeAsync(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBtTGHHzxUyMQFEXxTdNGyXwUGySYKPQJHnSYUFgdPdITLDMmKtXN6RwJR5GHHHARRaPM=="), New Object() {username, password, computerName, email}, Me.ServerRegisterUserComputerOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerRegisterUserComputerOperationCompleted(ByVal arg As Object)
            ' Reads the event's backing field, so arguments are built only when a handler is
            ' attached; otherwise the reply is dropped.
            If (Not (Me.ServerRegisterUserComputerCompletedEvent) Is Nothing) Then
                ' The base class hands the callback an InvokeCompletedEventArgs holding the reply
                ' array, error, cancel flag and state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerRegisterUserComputerCompleted(Me, New ServerRegisterUserComputerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with this same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only when the port is 1024 or higher and the host equals, ignoring case, a name
        ''' decoded at call time; port 8080 with that host gives True, port 80 gives False. Nothing,
        ''' and the String.Empty instance checked by reference, give False. Other strings go to
        ''' System.Uri, which throws for relative or malformed text.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, StringHelpers.StringDecoder.DecodeBase64Unicode("bABvAGMAYQBsAEgAbwBzAHQA"), System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handler signature for ServerRegisterUserComputerCompleted; e.Result gives the Long reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerRegisterUserComputerCompletedEventHandler(ByVal sender As Object, ByVal e As ServerRegisterUserComputerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerRegisterUserComputerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw reply values; Result reads only element 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Long
            Get
                ' Rethrows a stored error, or throws on cancellation, before results(0) is
                ' touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
End Namespace
