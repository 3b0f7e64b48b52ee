' Calls the remote ServerInitialiseBlockTransfer SOAP RPC operation, either blocking or
' asynchronously with a completion event. The constructor takes the endpoint from application
' settings and turns on default credentials when that endpoint is on this machine. The shadowed
' Url and UseDefaultCredentials properties share useDefaultCredentialsSetExplicitly, so a later
' switch to a remote endpoint can turn those automatic credentials back off. Async calls go
' through InvokeAsync and one cached callback, and the completion args rethrow any failure before
' handing out the returned Long.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerInitialiseBlockTransfer
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="blockwsdlBinding", [Namespace]:="urn:blockwsdl")>  _
    Partial Public Class blockwsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused for every later one; InvokeAsync calls it
        ''' when each call finishes.
        ''' </summary>
        Private ServerInitialiseBlockTransferOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were turned on automatically for a local endpoint;
        ''' in that state the Url setter may switch them off when the endpoint leaves this machine.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerInitialiseBlockTransfer_blockwsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the line above, because that property setter marks the flag true;
                ' resetting it records the choice as automatic rather than the caller's.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote endpoint at construction counts as an explicit choice, so later Url
                ' changes never touch default credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Switches default credentials off only when the old endpoint is local, the caller
                ' never set them, and the new endpoint is not local, so credentials turned on for
                ' this machine are not sent to a remote host; the old value has to be read before
                ' MyBase.Url is overwritten.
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
                ' Any caller assignment, even of the current value, stops the Url setter from
                ' adjusting this setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerInitialiseBlockTransferCompleted As ServerInitialiseBlockTransferCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:blockwsdl#ServerInitialiseBlockTransfer", RequestNamespace:="urn:blockwsdl", ResponseNamespace:="urn:blockwsdl")>  _
        Public Function ServerInitialiseBlockTransfer(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal versionId As Long, ByVal fileVersionHashCodeBase64 As String, ByVal blockLength As Integer, ByVal blockNumber As Integer, ByVal hashCodeSHA512Base64 As String, ByVal hashCodeRIPEMD160Base64 As String, ByVal encryption As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' Arguments are sent by position, so this array order must match the operation's
            ' parameter order; Invoke blocks until the response arrives and throws on a SOAP fault
            ' or transport error.
            Dim results() As Object = Me.Invoke("ServerInitialiseBlockTransfer", New Object() {username, password, computername, versionId, fileVersionHashCodeBase64, blockLength, blockNumber, hashCodeSHA512Base64, hashCodeRIPEMD160Base64, encryption})
            ' The first result is the rc response element, converted to Long.
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerInitialiseBlockTransferAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal versionId As Long, ByVal fileVersionHashCodeBase64 As String, ByVal blockLength As Integer, ByVal blockNumber As Integer, ByVal hashCodeSHA512Base64 As String, ByVal hashCodeRIPEMD160Base64 As String, ByVal encryption As String)
            Me.ServerInitialiseBlockTransferAsync(username, password, computername, versionId, fileVersionHashCodeBase64, blockLength, blockNumber, hashCodeSHA512Base64, hashCodeRIPEMD160Base64, encryption, Nothing)
        End Sub
        
        Public Overloads Sub ServerInitialiseBlockTransferAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal versionId As Long, ByVal fileVersionHashCodeBase64 As String, ByVal blockLength As Integer, ByVal blockNumber As Integer, ByVal hashCodeSHA512Base64 As String, ByVal hashCodeRIPEMD160Base64 As String, ByVal encryption As String, ByVal userState As Object)
            If (Me.ServerInitialiseBlockTransferOperationCompleted Is Nothing) Then
                Me.ServerInitialiseBlockTransferOperationCompleted = AddressOf Me.OnServerInitialiseBlockTransferOperationCompleted
            End If
            Me.InvokeAsync("ServerInitialiseBlockTransfer", New Object() {username, password, computername, versionId, fileVersionHashCodeBase64, blockLength, blockNumber, hashCodeSHA512Base64, hashCodeRIPEMD160Base64, encryption}, Me.ServerInitialiseBlockTransferOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerInitialiseBlockTransferOperationCompleted(ByVal arg As Object)
            ' The event's hidden backing field is Nothing when no handler is attached, and then
            ' the completion is dropped unread.
            If (Not (Me.ServerInitialiseBlockTransferCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerInitialiseBlockTransferCompleted(Me, New ServerInitialiseBlockTransferCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
                        AndAlso (String.Compare(wsUri.Host, System.Net.Dns.GetHostName, System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerInitialiseBlockTransferCompletedEventHandler(ByVal sender As Object, ByVal e As ServerInitialiseBlockTransferCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ServerInitialiseBlockTransferCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Throws when the call failed or was cancelled, before results(0) is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
End Namespace
