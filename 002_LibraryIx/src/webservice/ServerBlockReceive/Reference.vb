' Fetches one block of a stored file from the remote ServerBlockReceive SOAP operation, selected
' by user, password hash, computer name, file hash code, version id and block number. The reply
' arrives as a Block whose four properties carry a block id, a hash string, an encryption string
' and the data as a string. The blockwsdl proxy takes its endpoint from application settings and
' offers a blocking call plus an asynchronous pair. The asynchronous pair reports through the
' ServerBlockReceiveCompleted event as ServerBlockReceiveCompletedEventArgs. As with the
' ServerBackupComplete proxy, Url and UseDefaultCredentials share a flag that turns default
' credentials off when a localhost endpoint is replaced by a remote one, unless the caller set
' them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerBlockReceive
    
    ''' <summary>
    ''' Reply type mapped to Block in the urn:blockwsdl namespace; each public property is
    ''' serialized under its own name, so renaming one changes what is read from the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:blockwsdl")>  _
    Public Class Block
        Inherits Object
        
        ''' <summary>
        ''' The backing fields keep whatever the serializer assigned; no property here checks or
        ''' converts its value.
        ''' </summary>
        Private blockIdField As Long
        
        Private hashCodeRIPEMD160Field As String
        
        Private encryptionField As String
        
        Private dataField As String
        
        Public Property blockId() As Long
            Get
                Return Me.blockIdField
            End Get
            Set
                Me.blockIdField = value
            End Set
        End Property
        
        Public Property hashCodeRIPEMD160() As String
            Get
                Return Me.hashCodeRIPEMD160Field
            End Get
            Set
                Me.hashCodeRIPEMD160Field = value
            End Set
        End Property
        
        Public Property encryption() As String
            Get
                Return Me.encryptionField
            End Get
            Set
                Me.encryptionField = value
            End Set
        End Property
        
        Public Property data() As String
            Get
                Return Me.dataField
            End Get
            Set
                Me.dataField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="blockwsdlBinding", [Namespace]:="urn:blockwsdl")>  _
    Partial Public Class blockwsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Built lazily by the first ServerBlockReceiveAsync call and shared by all later ones.
        ''' </summary>
        Private ServerBlockReceiveOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller set credentials or the endpoint was remote at construction; while
        ''' false, leaving localhost clears default credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerBlockReceive_blockwsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Kept after the line above, since that setter sets the flag true; resetting marks
                ' the choice as coming from the local endpoint.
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
                ' Only a move from a local URL to a non-local one, with credentials never set by
                ' the caller, turns default credentials off; any other change just replaces the
                ' URL.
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
        
        Public Event ServerBlockReceiveCompleted As ServerBlockReceiveCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:blockwsdl#ServerBlockReceive", RequestNamespace:="urn:blockwsdl", ResponseNamespace:="urn:blockwsdl")>  _
        Public Function ServerBlockReceive(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileHashCode As String, ByVal versionId As Long, ByVal blockNumber As Integer) As <System.Xml.Serialization.SoapElementAttribute("rc")> Block
            ' The six arguments are sent in this fixed order, matching the parameter list; the
            ' first result element, named rc in the reply, is cast to Block.
            Dim results() As Object = Me.Invoke("ServerBlockReceive", New Object() {username, passwordHash, computername, fileHashCode, versionId, blockNumber})
            Return CType(results(0),Block)
        End Function
        
        Public Overloads Sub ServerBlockReceiveAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileHashCode As String, ByVal versionId As Long, ByVal blockNumber As Integer)
            Me.ServerBlockReceiveAsync(username, passwordHash, computername, fileHashCode, versionId, blockNumber, Nothing)
        End Sub
        
        Public Overloads Sub ServerBlockReceiveAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileHashCode As String, ByVal versionId As Long, ByVal blockNumber As Integer, ByVal userState As Object)
            ' Reusing one delegate avoids building a new callback for each request; userState lets
            ' CancelAsync pick out one pending request.
            If (Me.ServerBlockReceiveOperationCompleted Is Nothing) Then
                Me.ServerBlockReceiveOperationCompleted = AddressOf Me.OnServerBlockReceiveOperationCompleted
            End If
            Me.InvokeAsync("ServerBlockReceive", New Object() {username, passwordHash, computername, fileHashCode, versionId, blockNumber}, Me.ServerBlockReceiveOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerBlockReceiveOperationCompleted(ByVal arg As Object)
            ' Raises the event only when a handler is attached; otherwise the fetched Block is
            ' discarded.
            If (Not (Me.ServerBlockReceiveCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerBlockReceiveCompleted(Me, New ServerBlockReceiveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
    Public Delegate Sub ServerBlockReceiveCompletedEventHandler(ByVal sender As Object, ByVal e As ServerBlockReceiveCompletedEventArgs)
    
    ''' <summary>
    ''' Holds the outcome of one asynchronous ServerBlockReceive; the Block stays in the results
    ''' array until Result unpacks it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerBlockReceiveCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Block
            Get
                ' Throws if the call failed or was cancelled, so callers should check Error or
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Block)
            End Get
        End Property
    End Class
End Namespace
