' Calls a remote SOAP RPC operation named ServerListDir in the urn:restorewsdl namespace, sending
' a username, password hash and computer name and getting back an array of Directory objects. The
' restorewsdl client reads its endpoint from application settings. It offers a blocking call and
' an event-based asynchronous pair, which runs through InvokeAsync, a private completion callback
' and the ServerListDirCompleted event, whose arguments class carries the raw result array. The
' Url and UseDefaultCredentials properties share one flag, so credentials switched on
' automatically for a localhost endpoint are switched off again when the endpoint moves elsewhere,
' while a caller's explicit choice is kept.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerListDir
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="restorewsdlBinding", [Namespace]:="urn:restorewsdl"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(Directory))>  _
    Partial Public Class restorewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate handed to InvokeAsync; it is created on the first asynchronous call
        ''' and reused, so every call reports back through the same handler.
        ''' </summary>
        Private ServerListDirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials holds the value the constructor chose by itself
        ''' for a localhost endpoint; any assignment through the UseDefaultCredentials property sets
        ''' it to true, which stops the Url setter from changing credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerListDir_restorewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The property setter on the line above has just set the flag to true, so it must
                ' be cleared afterwards to mark the credentials as automatic; swapping these two
                ' lines would make them look caller-chosen.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as explicit, so later Url changes never alter
                ' credentials for this instance.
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
                ' Marks the setting as the caller's own, so a later Url change keeps it.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerListDirCompleted As ServerListDirCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:restorewsdl#ServerListDir", RequestNamespace:="urn:restorewsdl", ResponseNamespace:="urn:restorewsdl")>  _
        Public Function ServerListDir(ByVal username As String, ByVal passwordHash As String, ByVal computername As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Directory()
            ' Invoke sends the three arguments in this order as the RPC parameters and blocks
            ' until the reply arrives; element 0 of the returned array holds the response part
            ' named rc.
            Dim results() As Object = Me.Invoke("ServerListDir", New Object() {username, passwordHash, computername})
            Return CType(results(0),Directory())
        End Function
        
        Public Overloads Sub ServerListDirAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String)
            Me.ServerListDirAsync(username, passwordHash, computername, Nothing)
        End Sub
        
        Public Overloads Sub ServerListDirAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal userState As Object)
            If (Me.ServerListDirOperationCompleted Is Nothing) Then
                Me.ServerListDirOperationCompleted = AddressOf Me.OnServerListDirOperationCompleted
            End If
            ' userState is passed through unchanged to the completion arguments and is the key
            ' CancelAsync uses to find this call.
            Me.InvokeAsync("ServerListDir", New Object() {username, passwordHash, computername}, Me.ServerListDirOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerListDirOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a handler is attached; otherwise the outcome,
            ' including any error, goes unreported.
            If (Not (Me.ServerListDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerListDirCompleted(Me, New ServerListDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
    Public Delegate Sub ServerListDirCompletedEventHandler(ByVal sender As Object, ByVal e As ServerListDirCompletedEventArgs)
    
    ''' <summary>
    ''' Event data for ServerListDirCompleted: it keeps the raw result array and exposes its first
    ''' element as the typed result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerListDirCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Directory()
            Get
                ' Throws the stored exception if the call failed, or an InvalidOperationException
                ' if it was cancelled, before the array is read.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Directory())
            End Get
        End Property
    End Class
End Namespace
