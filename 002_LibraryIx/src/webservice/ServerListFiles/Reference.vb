' Calls the remote SOAP RPC operation ServerListFiles in the urn:listfileswsdl namespace, which
' takes a username, password hash, computer name and numeric directory id and returns an array of
' File records. File is a plain serializable record whose public properties the SOAP serializer
' fills from the response. It holds two ids, a name, a length, a version number, a status and
' three timestamps kept as text. The listfileswsdl client reads its endpoint from application
' settings and offers a blocking call and an event-based asynchronous pair. The asynchronous pair
' completes through a private callback and the ServerListFilesCompleted event, and the client ties
' default credentials to whether the endpoint is a localhost address.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerListFiles
    
    ''' <summary>
    ''' Each field below backs one public property with no validation, so any element missing from a
    ''' response leaves its field at Nothing or zero, and the caller sees that value unchanged.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:listfileswsdl")>  _
    Public Class File
        
        ''' <summary>
        ''' Ids here and in versionIdField are 64-bit Long values; narrowing them to Integer needs a
        ''' range check.
        ''' </summary>
        Private fileIdField As Long
        
        Private fileNameField As String
        
        Private versionIdField As Long
        
        ''' <summary>
        ''' The timestamp fields are strings, not DateTime: the text is kept exactly as received,
        ''' and any parsing is left to callers.
        ''' </summary>
        Private dateTimeCreatedField As String
        
        Private dateTimeModifiedField As String
        
        ''' <summary>
        ''' A 32-bit Integer, so the largest length it can hold is 2147483647; nothing here rejects
        ''' negative values.
        ''' </summary>
        Private fileLenField As Integer
        
        Private versionNumberField As Integer
        
        ''' <summary>
        ''' Free text; this class places no restriction on which status values appear.
        ''' </summary>
        Private statusField As String
        
        Private dateTimeStatusField As String
        
        ''' <summary>
        ''' Property names are used as element names by the SOAP serializer, so renaming a property
        ''' changes which response element fills it.
        ''' </summary>
        Public Property fileId() As Long
            Get
                Return Me.fileIdField
            End Get
            Set
                Me.fileIdField = value
            End Set
        End Property
        
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        Public Property versionId() As Long
            Get
                Return Me.versionIdField
            End Get
            Set
                Me.versionIdField = value
            End Set
        End Property
        
        Public Property dateTimeCreated() As String
            Get
                Return Me.dateTimeCreatedField
            End Get
            Set
                Me.dateTimeCreatedField = value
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
        
        Public Property fileLen() As Integer
            Get
                Return Me.fileLenField
            End Get
            Set
                Me.fileLenField = value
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
        
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property dateTimeStatus() As String
            Get
                Return Me.dateTimeStatusField
            End Get
            Set
                Me.dateTimeStatusField = value
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="listfileswsdlBinding", [Namespace]:="urn:listfileswsdl"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(File))>  _
    Partial Public Class listfileswsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created lazily on the first asynchronous request and then shared by all later requests
        ''' from this instance.
        ''' </summary>
        Private ServerListFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has assigned UseDefaultCredentials, or when the starting endpoint was
        ''' not local; the Url setter then leaves credentials untouched.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerListFiles_listfileswsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the assignment above, because that property setter marks the value
                ' as explicit; clearing the flag here lets a later move to a remote host switch
                ' the credentials off.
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
                ' Any caller assignment, even of the current value, pins the setting against later
                ' Url changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerListFilesCompleted As ServerListFilesCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:listfileswsdl#ServerListFiles", RequestNamespace:="urn:listfileswsdl", ResponseNamespace:="urn:listfileswsdl")>  _
        Public Function ServerListFiles(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal dirId As Long) As <System.Xml.Serialization.SoapElementAttribute("rc")> File()
            ' dirId is sent as a 64-bit integer in fourth place after the three identity strings;
            ' the reply part rc comes back as element 0 and is cast to File().
            Dim results() As Object = Me.Invoke("ServerListFiles", New Object() {username, passwordHash, computername, dirId})
            Return CType(results(0),File())
        End Function
        
        Public Overloads Sub ServerListFilesAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal dirId As Long)
            Me.ServerListFilesAsync(username, passwordHash, computername, dirId, Nothing)
        End Sub
        
        Public Overloads Sub ServerListFilesAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal dirId As Long, ByVal userState As Object)
            If (Me.ServerListFilesOperationCompleted Is Nothing) Then
                Me.ServerListFilesOperationCompleted = AddressOf Me.OnServerListFilesOperationCompleted
            End If
            ' Arguments must keep this order and count to match the RPC parameters; the shared
            ' callback receives the outcome with the userState given here.
            Me.InvokeAsync("ServerListFiles", New Object() {username, passwordHash, computername, dirId}, Me.ServerListFilesOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerListFilesOperationCompleted(ByVal arg As Object)
            ' With no subscribers the completion is dropped, so callers wanting results must
            ' attach a handler before starting the call.
            If (Not (Me.ServerListFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerListFilesCompleted(Me, New ServerListFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class; only a pending call started with the same userState
            ' object is cancelled.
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
    Public Delegate Sub ServerListFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ServerListFilesCompletedEventArgs)
    
    ''' <summary>
    ''' Built only by the client's completion callback, which copies results, error, cancellation
    ''' flag and userState from the invoke arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerListFilesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As File()
            Get
                ' Reading Result on a failed or cancelled call throws instead of returning data,
                ' so check Error and Cancelled first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),File())
            End Get
        End Property
    End Class
End Namespace
