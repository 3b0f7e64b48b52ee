' Calls a remote SOAP operation that submits one data block and returns an integer result code.
' The request carries credentials, a machine name, the block id, two Base64 hash strings, a
' compression label and the Base64 block body. The blockwsdl proxy reads its endpoint from
' application settings and offers both a blocking call and an event-based asynchronous call, which
' share one completion callback. A private flag decides whether changing the URL may switch off
' default credentials. ServerBlockTransferCompletedEventArgs carries the asynchronous result back
' to subscribers.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerBlockTransfer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="blockwsdlBinding", [Namespace]:="urn:blockwsdl")>  _
    Partial Public Class blockwsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback, created on the first asynchronous call and reused by every later
        ''' one.
        ''' </summary>
        Private ServerBlockTransferOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on automatically for a local
        ''' endpoint; any set through the UseDefaultCredentials property makes it true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerBlockTransfer_blockwsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as an explicit choice, so later Url changes never
                ' alter the credential setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when moving from a local endpoint, whose
                ' credentials were enabled automatically, to a remote one. Every other change of
                ' URL leaves them as they are.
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
                ' Once the caller chooses, Url changes stop overriding the choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerBlockTransferCompleted As ServerBlockTransferCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:blockwsdl#ServerBlockTransfer", RequestNamespace:="urn:blockwsdl", ResponseNamespace:="urn:blockwsdl")>  _
        Public Function ServerBlockTransfer(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal blockId As Long, ByVal blockHashCodeBase64 As String, ByVal hashCodeRIPEMD160Base64 As String, ByVal compression As String, ByVal blockBase64 As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            ' Arguments are sent by position in the order the operation defines. The first element
            ' of the reply is the rc result code, converted to Integer.
            Dim results() As Object = Me.Invoke("ServerBlockTransfer", New Object() {username, password, computername, blockId, blockHashCodeBase64, hashCodeRIPEMD160Base64, compression, blockBase64})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ServerBlockTransferAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal blockId As Long, ByVal blockHashCodeBase64 As String, ByVal hashCodeRIPEMD160Base64 As String, ByVal compression As String, ByVal blockBase64 As String)
            Me.ServerBlockTransferAsync(username, password, computername, blockId, blockHashCodeBase64, hashCodeRIPEMD160Base64, compression, blockBase64, Nothing)
        End Sub
        
        Public Overloads Sub ServerBlockTransferAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal blockId As Long, ByVal blockHashCodeBase64 As String, ByVal hashCodeRIPEMD160Base64 As String, ByVal compression As String, ByVal blockBase64 As String, ByVal userState As Object)
            If (Me.ServerBlockTransferOperationCompleted Is Nothing) Then
                Me.ServerBlockTransferOperationCompleted = AddressOf Me.OnServerBlockTransferOperationCompleted
            End If
            ' userState travels with the request and comes back in the completion arguments. It
            ' also identifies this call for CancelAsync.
            Me.InvokeAsync("ServerBlockTransfer", New Object() {username, password, computername, blockId, blockHashCodeBase64, hashCodeRIPEMD160Base64, compression, blockBase64}, Me.ServerBlockTransferOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerBlockTransferOperationCompleted(ByVal arg As Object)
            ' ServerBlockTransferCompletedEvent is the event's backing delegate, so arguments are
            ' built only when someone has subscribed.
            If (Not (Me.ServerBlockTransferCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerBlockTransferCompleted(Me, New ServerBlockTransferCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
    Public Delegate Sub ServerBlockTransferCompletedEventHandler(ByVal sender As Object, ByVal e As ServerBlockTransferCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerBlockTransferCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws if the call failed or was cancelled, so results(0) is read only after a
                ' successful reply.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
