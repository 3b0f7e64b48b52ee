' Calls the remote ServerInitialiseFileTransfer SOAP RPC operation, which takes a file's name,
' directory, sizes, block count, hash and compression and encryption settings and returns a Long
' from the fileId response element. The constructor loads the endpoint from application settings
' and enables default credentials if that endpoint is on this machine. The shadowed Url and
' UseDefaultCredentials properties coordinate through useDefaultCredentialsSetExplicitly, so
' automatically enabled credentials are dropped when the endpoint moves to another host. The
' asynchronous path runs InvokeAsync with one cached callback and raises a completion event whose
' args rethrow any failure before returning the Long.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerInitialiseFileTransfer
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Built lazily on the first async call and kept, so every asynchronous completion flows
        ''' through OnServerInitialiseFileTransferOperationCompleted.
        ''' </summary>
        Private ServerInitialiseFileTransferOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays false only when default credentials were enabled by the constructor for a local
        ''' endpoint; that is the one case in which the Url setter may disable them.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerInitialiseFileTransfer_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Has to come after the line above, since that shadowed setter sets the flag to
                ' true; setting it back marks the credentials as automatic.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint at construction is treated as an explicit choice, leaving
                ' UseDefaultCredentials untouched by later Url changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Disables default credentials only on a move from a local endpoint to a non-local
                ' one while the caller has never set them, so this machine's credentials do not
                ' follow the client to a remote server; MyBase.Url still holds the old endpoint
                ' here, which is why the check precedes the assignment.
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
                ' From now on the Url setter leaves the credential setting as the caller left it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerInitialiseFileTransferCompleted As ServerInitialiseFileTransferCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerInitialiseFileTransfer", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerInitialiseFileTransfer(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal backupId As Long, ByVal fileName As String, ByVal fileDir As String, ByVal fileLen As Integer, ByVal dateTimeModified As String, ByVal compressedFileLen As Integer, ByVal numberOfBlocks As Integer, ByVal fileHashCodeBase64 As String, ByVal compression As String, ByVal encryption As String) As <System.Xml.Serialization.SoapElementAttribute("fileId")> Long
            ' The 13 arguments are serialized by position, so their order must match the
            ' operation's parameters; Invoke waits for the reply and throws if the server returns
            ' a SOAP fault or the request fails.
            Dim results() As Object = Me.Invoke("ServerInitialiseFileTransfer", New Object() {username, password, computername, backupId, fileName, fileDir, fileLen, dateTimeModified, compressedFileLen, numberOfBlocks, fileHashCodeBase64, compression, encryption})
            ' Element 0 of the results is the fileId response element, converted to Long.
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerInitialiseFileTransferAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal backupId As Long, ByVal fileName As String, ByVal fileDir As String, ByVal fileLen As Integer, ByVal dateTimeModified As String, ByVal compressedFileLen As Integer, ByVal numberOfBlocks As Integer, ByVal fileHashCodeBase64 As String, ByVal compression As String, ByVal encryption As String)
            ' Starts the call with Nothing as userState, so the completion event carries Nothing
            ' in UserState.
            Me.ServerInitialiseFileTransferAsync(username, password, computername, backupId, fileName, fileDir, fileLen, dateTimeModified, compressedFileLen, numberOfBlocks, fileHashCodeBase64, compression, encryption, Nothing)
        End Sub
        
        Public Overloads Sub ServerInitialiseFileTransferAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal backupId As Long, ByVal fileName As String, ByVal fileDir As String, ByVal fileLen As Integer, ByVal dateTimeModified As String, ByVal compressedFileLen As Integer, ByVal numberOfBlocks As Integer, ByVal fileHashCodeBase64 As String, ByVal compression As String, ByVal encryption As String, ByVal userState As Object)
            If (Me.ServerInitialiseFileTransferOperationCompleted Is Nothing) Then
                Me.ServerInitialiseFileTransferOperationCompleted = AddressOf Me.OnServerInitialiseFileTransferOperationCompleted
            End If
            ' Returns at once; the cached callback later receives the results, any error, the
            ' cancel state and userState.
            Me.InvokeAsync("ServerInitialiseFileTransfer", New Object() {username, password, computername, backupId, fileName, fileDir, fileLen, dateTimeModified, compressedFileLen, numberOfBlocks, fileHashCodeBase64, compression, encryption}, Me.ServerInitialiseFileTransferOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerInitialiseFileTransferOperationCompleted(ByVal arg As Object)
            ' With no handler attached the event's backing field is Nothing and the result is
            ' discarded.
            If (Not (Me.ServerInitialiseFileTransferCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerInitialiseFileTransferCompleted(Me, New ServerInitialiseFileTransferCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
    Public Delegate Sub ServerInitialiseFileTransferCompletedEventHandler(ByVal sender As Object, ByVal e As ServerInitialiseFileTransferCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ServerInitialiseFileTransferCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Long
            Get
                ' Throws when the call ended with an error or was cancelled, before results(0) is
                ' touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
End Namespace
