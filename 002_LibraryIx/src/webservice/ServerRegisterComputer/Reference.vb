' Acts as the SOAP client for the ServerRegisterComputer RPC in namespace urn:filewsdl, sending a
' user name, password and computer name and returning the server's Long "rc" value. The
' constructor reads the endpoint from application settings. It then turns on default credentials
' when that endpoint is a local service, which IsLocalFileSystemWebService decides from host and
' port. The flag useDefaultCredentialsSetExplicitly links the constructor, the shadowed Url setter
' and the UseDefaultCredentials setter. Asynchronous calls complete through a single cached
' callback that raises ServerRegisterComputerCompleted with
' ServerRegisterComputerCompletedEventArgs.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerRegisterComputer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Remains Nothing until the first asynchronous call, then is shared by every later one.
        ''' </summary>
        Private ServerRegisterComputerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether credentials were set by a caller (True) or chosen automatically for a
        ''' local endpoint (False). Only in the False case may a Url change revoke them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerRegisterComputer_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed property sets the flag to True as a side effect, and
                ' the next line reverses that.
                Me.UseDefaultCredentials = true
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
                ' Example: the endpoint starts at localhost on port 5000 with automatic
                ' credentials and is then set to a remote host, so default credentials are turned
                ' off. If a caller had assigned UseDefaultCredentials first, they would stay as
                ' set.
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
                ' Once a caller has set credentials, Url changes never override them.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerRegisterComputerCompleted As ServerRegisterComputerCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerRegisterComputer", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerRegisterComputer(ByVal username As String, ByVal password As String, ByVal computerName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' Arguments must match the order of the RPC parameters. The first result holds the
            ' "rc" element, which is converted to Long.
            Dim results() As Object = Me.Invoke("ServerRegisterComputer", New Object() {username, password, computerName})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerRegisterComputerAsync(ByVal username As String, ByVal password As String, ByVal computerName As String)
            Me.ServerRegisterComputerAsync(username, password, computerName, Nothing)
        End Sub
        
        Public Overloads Sub ServerRegisterComputerAsync(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal userState As Object)
            ' Builds the completion delegate only once per instance and reuses it for every call
            ' after that.
            If (Me.ServerRegisterComputerOperationCompleted Is Nothing) Then
                Me.ServerRegisterComputerOperationCompleted = AddressOf Me.OnServerRegisterComputerOperationCompleted
            End If
            ' userState travels back in the event arguments and is the key CancelAsync uses to
            ' select this call.
            Me.InvokeAsync("ServerRegisterComputer", New Object() {username, password, computerName}, Me.ServerRegisterComputerOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerRegisterComputerOperationCompleted(ByVal arg As Object)
            ' The check reads the event's hidden backing delegate, so a completion with no
            ' subscribers raises nothing.
            If (Not (Me.ServerRegisterComputerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerRegisterComputerCompleted(Me, New ServerRegisterComputerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The userState passed here must be the one given to ServerRegisterComputerAsync.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Local means host "localhost", in any case, with a port of at least 1024. Port 80 on
        ''' localhost or any other host counts as remote. Nothing returns False, and a malformed or
        ''' relative string makes the Uri constructor throw.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerRegisterComputerCompletedEventHandler(ByVal sender As Object, ByVal e As ServerRegisterComputerCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ServerRegisterComputerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the raw result array, while the base class keeps the error, the cancel flag and
        ''' userState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Throws if the call failed or was cancelled, so a handler must check Error or
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
End Namespace
