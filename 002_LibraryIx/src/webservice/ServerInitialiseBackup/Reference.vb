Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerInitialiseBackup
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Callback for InvokeAsync, set up on the first asynchronous call and reused by every
        ''' later one.
        ''' </summary>
        Private ServerInitialiseBackupOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credentials setting counts as the caller's choice; while false, switching
        ''' Url to a remote address turns default credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings and is assigned through the shadowed
            ' Url setter.
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerInitialiseBackup_filewsdl
            ' A localhost endpoint on port 1024 or higher gets default credentials automatically.
            ' The flag is then reset to false because the shadowed setter has just set it to true.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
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
                ' All three conditions must hold: the old URL was local, the credentials were not
                ' chosen by a caller, and the new URL is not local. Only then are default
                ' credentials removed, and they are written to MyBase so the flag stays false.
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
                ' Marks the setting as explicit so later Url changes keep whatever value the
                ' caller chose.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerInitialiseBackupCompleted As ServerInitialiseBackupCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerInitialiseBackup", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerInitialiseBackup(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal encryptedComputerName As String) As <System.Xml.Serialization.SoapElementAttribute("fileId")> Long
            ' Blocking RPC call whose arguments are sent in this order. The reply element "fileId"
            ' arrives in results(0) and is converted to Long, and errors are raised as exceptions.
            Dim results() As Object = Me.Invoke("ServerInitialiseBackup", New Object() {username, password, computername, encryptedComputerName})
            Return CType(results(0),Long)
        End Function
        
        Public Overloads Sub ServerInitialiseBackupAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal encryptedComputerName As String)
            Me.ServerInitialiseBackupAsync(username, password, computername, encryptedComputerName, Nothing)
        End Sub
        
        Public Overloads Sub ServerInitialiseBackupAsync(ByVal username As String, ByVal password As String, ByVal computername As String, ByVal encryptedComputerName As String, ByVal userState As Object)
            ' Callback delegate created once per client instance.
            If (Me.ServerInitialiseBackupOperationCompleted Is Nothing) Then
                Me.ServerInitialiseBackupOperationCompleted = AddressOf Me.OnServerInitialiseBackupOperationCompleted
            End If
            ' Starts the request without waiting; userState lets the completion handler and
            ' CancelAsync identify this call.
            Me.InvokeAsync("ServerInitialiseBackup", New Object() {username, password, computername, encryptedComputerName}, Me.ServerInitialiseBackupOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerInitialiseBackupOperationCompleted(ByVal arg As Object)
            ' Raises the event only when a handler is attached, otherwise the finished call's
            ' outcome is discarded.
            If (Not (Me.ServerInitialiseBackupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the reply values, error, cancel flag and user state so the handler can
                ' check them before reading Result.
                RaiseEvent ServerInitialiseBackupCompleted(Me, New ServerInitialiseBackupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
            If (wsUri.Port >= 1024) Then
                If (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0) Then
                    Return true
                End If
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerInitialiseBackupCompletedEventHandler(ByVal sender As Object, ByVal e As ServerInitialiseBackupCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerInitialiseBackupCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading this property rethrows the call's error or cancellation before it converts
        ''' element 0 to Long.
        ''' </summary>
        Public ReadOnly Property Result() As Long
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Long)
            End Get
        End Property
    End Class
    
End Namespace
