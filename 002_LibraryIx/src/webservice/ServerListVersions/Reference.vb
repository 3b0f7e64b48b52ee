' Calls a remote SOAP RPC operation, ServerListVersions, that takes a user name, password hash,
' computer name and file id and returns an array of Version records. The client class inherits its
' SOAP-over-HTTP transport from SoapHttpClientProtocol. The synchronous method blocks on Invoke,
' while the Async overloads hand the call to InvokeAsync and later raise
' ServerListVersionsCompleted through a lazily created callback. The Url and UseDefaultCredentials
' overrides share one flag, so default credentials that were switched on automatically for a local
' endpoint are switched off again when the URL moves elsewhere, unless the caller set them.
' Version is the plain record the SOAP serializer fills from each returned element.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerListVersions
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="listversionsswsdlBinding", [Namespace]:="urn:listversionswsdl"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(Version))>  _
    Partial Public Class listversionsswsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached callback passed to InvokeAsync; it is created on the first async call and reused
        ''' afterwards, so every completion is routed through
        ''' OnServerListVersionsOperationCompleted.
        ''' </summary>
        Private ServerListVersionsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller has set UseDefaultCredentials, or when the starting URL was not
        ''' local; while it is false, the Url setter may turn default credentials back off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Starts from the URL stored in application settings. For a local URL, the property setter
        ''' enables default credentials and sets the flag to true, so the flag must be reset to
        ''' false afterwards to mark the credentials as automatic; reversing these two steps would
        ''' leave the flag true.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerListVersions_listversionsswsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' The setter clears default credentials only when all three conditions hold: the current
        ''' URL is local, the credentials were enabled automatically, and the new URL is not local.
        ''' For example, replacing a local URL on port 8080 with a remote URL on port 80 clears
        ''' them, while the reverse change leaves them untouched.
        ''' </summary>
        Public Overloads Property Url() As String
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
        
        ''' <summary>
        ''' Any assignment by the caller marks the value as explicit, so later Url changes no longer
        ''' alter it.
        ''' </summary>
        Public Overloads Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only for calls started through ServerListVersionsAsync, and only when a handler
        ''' is attached.
        ''' </summary>
        Public Event ServerListVersionsCompleted As ServerListVersionsCompletedEventHandler

        ''' <summary>
        ''' The request is sent in SOAP RPC style under the urn:listversionswsdl namespace, and the
        ''' returned array is read from the element named rc.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:listversionswsdl#ServerListVersions", RequestNamespace:="urn:listversionswsdl", ResponseNamespace:="urn:listversionswsdl")>  _
        Public Function ServerListVersions(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long) As <System.Xml.Serialization.SoapElementAttribute("rc")> Version()
            ' Arguments are passed by position, so their order must match the service's parameter
            ' order. Invoke blocks until the response arrives and throws on SOAP faults or
            ' transport errors.
            Dim results() As Object = Me.Invoke("ServerListVersions", New Object() {username, passwordHash, computername, fileId})
            Return CType(results(0),Version())
        End Function

        ''' <summary>
        ''' Passes Nothing as the user state, so this call cannot later be told apart from others by
        ''' its state.
        ''' </summary>
        Public Overloads Sub ServerListVersionsAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long)
            Me.ServerListVersionsAsync(username, passwordHash, computername, fileId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState is handed back in the completed event args and is the key CancelAsync uses
        ''' to identify this call.
        ''' </summary>
        Public Overloads Sub ServerListVersionsAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal userState As Object)
            If (Me.ServerListVersionsOperationCompleted Is Nothing) Then
                Me.ServerListVersionsOperationCompleted = AddressOf Me.OnServerListVersionsOperationCompleted
            End If
            Me.InvokeAsync("ServerListVersions", New Object() {username, passwordHash, computername, fileId}, Me.ServerListVersionsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs when InvokeAsync finishes. If no handler is attached, the result is discarded;
        ''' otherwise the results, error, cancellation flag and user state are copied into typed
        ''' event args.
        ''' </summary>
        Private Sub OnServerListVersionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ServerListVersionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerListVersionsCompleted(Me, New ServerListVersionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending call that was started with the same userState; its completion then
        ''' reports Cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' A URL counts as local when its port is 1024 or higher and its host matches, ignoring
        ''' case, a name decoded from the Base64 UTF-16 constant. Nothing returns false, and so does
        ''' any URL on port 80 or 443. Other strings are parsed by System.Uri, which throws
        ''' UriFormatException for a malformed or relative value.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            Dim urlExpression As System.Uri
            urlExpression = New System.Uri(serviceUrl)
            If ((urlExpression.Port >= 1024)  _
                        AndAlso (String.Compare(urlExpression.Host, Global.System.Text.UnicodeEncoding.Unicode.GetString(Global.System.Convert.FromBase64String("bABvAGMAYQBsAEgAbwBzAHQA")), System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
        
    End Class
    
    ''' <summary>
    ''' Signature that handlers of ServerListVersionsCompleted must match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerListVersionsCompletedEventHandler(ByVal sender As Object, ByVal e As ServerListVersionsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerListVersionsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results array from the invocation; element 0 holds the returned Version array.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' RaiseExceptionIfNecessary throws if the call failed or was cancelled, so handlers should
        ''' check Error and Cancelled before reading this property.
        ''' </summary>
        Public ReadOnly Property Result() As Version()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Version())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one version entry returned by the service. Each property simply stores what the
    ''' serializer reads, with no checks, so values arrive exactly as the service sent them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:listversionswsdl")>  _
    Public Class Version
        Private versionIdField As Long
        
        ''' <summary>
        ''' Kept as text; no date parsing or format check happens here.
        ''' </summary>
        Private dateTimeModifiedField As String
        
        Private numberOfBlocksField As Integer
        
        ''' <summary>
        ''' An Integer as received from the service, not a Boolean; no range of values is enforced.
        ''' </summary>
        Private transferCompleteField As Integer
        
        Private versionNumberField As Integer
        
        Private fileLenField As Integer
        
        Private fileHashCodeField As String
        
        Private compressionField As String
        
        Private encryptionField As String
        
        Public Property versionId() As Long
            Get
                Return Me.versionIdField
            End Get
            Set
                Me.versionIdField = value
            End Set
        End Property
        
        Public Property dateTimeModified() As String
            Get
                Return Me.dateTimeModifiedField
            End Get
            Set
                Me.dateTimeModifiedField = value
            End Set
        End Property
        
        Public Property numberOfBlocks() As Integer
            Get
                Return Me.numberOfBlocksField
            End Get
            Set
                Me.numberOfBlocksField = value
            End Set
        End Property
        
        Public Property transferComplete() As Integer
            Get
                Return Me.transferCompleteField
            End Get
            Set
                Me.transferCompleteField = value
            End Set
        End Property
        
        Public Property versionNumber() As Integer
            Get
                Return Me.versionNumberField
            End Get
            Set
                Me.versionNumberField = value
            End Set
        End Property
        
        Public Property fileLen() As Integer
            Get
                Return Me.fileLenField
            End Get
            Set
                Me.fileLenField = value
            End Set
        End Property
        
        Public Property fileHashCode() As String
            Get
                Return Me.fileHashCodeField
            End Get
            Set
                Me.fileHashCodeField = value
            End Set
        End Property
        
        Public Property compression() As String
            Get
                Return Me.compressionField
            End Get
            Set
                Me.compressionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like compression, this is free text from the service and is not validated against any
        ''' set of values.
        ''' </summary>
        Public Property encryption() As String
            Get
                Return Me.encryptionField
            End Get
            Set
                Me.encryptionField = value
            End Set
        End Property
    End Class
End Namespace
