' Calls a remote SOAP RPC operation, ServerListComputer, with a username and password, and returns
' an array of Computer records. The call can block through Invoke or run in the background through
' InvokeAsync. The endpoint comes from an application setting when the client is constructed. The
' shadowed Url and UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly
' flag. Default Windows credentials are switched on for a service on this machine, and they are
' dropped again when the URL moves elsewhere, unless a caller chose them. Async results reach
' callers through the ServerListComputerCompleted event, whose arguments unwrap the returned
' array.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerListComputer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="restorewsdlBinding", [Namespace]:="urn:restorewsdl"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(Computer))>  _
    Partial Public Class restorewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback handed to InvokeAsync. It is created on the first async call and
        ''' reused after that.
        ''' </summary>
        Private ServerListComputerOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has chosen credentials, or when the URL wasn't local at construction.
        ''' While it is False, the Url setter may turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerListComputer_restorewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed setter, which sets the flag to True.
                ' The next line must therefore run after it, to mark the choice as automatic
                ' rather than explicit.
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
                ' Any assignment, even False, marks the choice as explicit, so later Url changes
                ' leave the credentials alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ServerListComputerCompleted As ServerListComputerCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:restorewsdl#ServerListComputer", RequestNamespace:="urn:restorewsdl", ResponseNamespace:="urn:restorewsdl")>  _
        Public Function ServerListComputer(ByVal username As String, ByVal password As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Computer()
            ' Arguments are positional and must follow the parameter order. Element 0 of the reply
            ' holds the value returned as the rc element.
            Dim results() As Object = Me.Invoke("ServerListComputer", New Object() {username, password})
            Return CType(results(0),Computer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ServerListComputerAsync(ByVal username As String, ByVal password As String)
            Me.ServerListComputerAsync(username, password, Nothing)
        End Sub
        
        Public Overloads Sub ServerListComputerAsync(ByVal username As String, ByVal password As String, ByVal userState As Object)
            If (Me.ServerListComputerOperationCompleted Is Nothing) Then
                Me.ServerListComputerOperationCompleted = AddressOf Me.OnServerListComputerOperationCompleted
            End If
            Me.InvokeAsync("ServerListComputer", New Object() {username, password}, Me.ServerListComputerOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerListComputerOperationCompleted(ByVal arg As Object)
            ' The event's backing field is Nothing when no handler is attached, and the reply is
            ' then discarded.
            If (Not (Me.ServerListComputerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerListComputerCompleted(Me, New ServerListComputerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed url makes the Uri constructor throw instead of returning
            ' False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, System.Windows.Forms.SystemInformation.ComputerName, System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerListComputerCompletedEventHandler(ByVal sender As Object, ByVal e As ServerListComputerCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerListComputerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Computer()
            Get
                ' Throws the call's error, or reports cancellation, before the results array is
                ' read, so Result can't hand back a value from a failed call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Computer())
            End Get
        End Property
    End Class
End Namespace
