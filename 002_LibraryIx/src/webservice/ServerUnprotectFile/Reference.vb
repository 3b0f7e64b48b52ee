' Client proxy for a SOAP RPC operation named ServerUnprotectFile in the urn:filewsdl namespace,
' which sends a user name, password hash, computer name, file id and file name and gets back an
' integer rc code. The synchronous call goes through Invoke. The asynchronous path goes through
' InvokeAsync and a shared callback that wraps the outcome in event args and raises the completed
' event. Url and UseDefaultCredentials are shadowed so that default credentials switched on
' automatically for a local endpoint are switched off again when the endpoint moves elsewhere,
' unless the caller set them explicitly.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerUnprotectFile
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and then reused, so every InvokeAsync shares one
        ''' delegate instance.
        ''' </summary>
        Private ServerUnprotectFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were enabled automatically for a local endpoint;
        ''' any explicit assignment through the shadowed property sets it to true.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application settings default. Only a local endpoint gets
            ' default credentials, and they are flagged as automatic.
            Me.Url = My.MySettings.Default.BackupIx_webservice_ServerUnprotectFile_filewsdl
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
                ' Example: with automatic credentials and a localhost endpoint on port 8080,
                ' assigning a URL on another host clears UseDefaultCredentials. If the caller set
                ' credentials explicitly, they are left untouched.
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
                ' Setting this flag keeps the Url setter from later overriding the caller's
                ' choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerUnprotectFileCompleted As ServerUnprotectFileCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerUnprotectFile", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerUnprotectFile(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            ' Arguments are sent positionally in the order the SOAP request expects. Element 0 of
            ' the reply is the rc value, and SOAP faults surface as exceptions from Invoke.
            Dim results() As Object = Me.Invoke("ServerUnprotectFile", New Object() {username, passwordHash, computername, fileId, fileName})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ServerUnprotectFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String)
            Me.ServerUnprotectFileAsync(username, passwordHash, computername, fileId, fileName, Nothing)
        End Sub
        
        Public Overloads Sub ServerUnprotectFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal userState As Object)
            ' The callback is created lazily here.
            If (Me.ServerUnprotectFileOperationCompleted Is Nothing) Then
                Me.ServerUnprotectFileOperationCompleted = AddressOf Me.OnServerUnprotectFileOperationCompleted
            End If
            Me.InvokeAsync("ServerUnprotectFile", New Object() {username, passwordHash, computername, fileId, fileName}, Me.ServerUnprotectFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerUnprotectFileOperationCompleted(ByVal arg As Object)
            ' The event args are built only when a handler is attached; otherwise the completion
            ' result is dropped.
            If (Not (Me.ServerUnprotectFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerUnprotectFileCompleted(Me, New ServerUnprotectFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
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
            ' Constructing the Uri throws on a relative or malformed string.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only unprivileged ports count as local. For example, localhost on port 80 returns
            ' false and localhost on 8080 returns true. The host comparison ignores case.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerUnprotectFileCompletedEventHandler(ByVal sender As Object, ByVal e As ServerUnprotectFileCompletedEventArgs)
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Partial Public Class ServerUnprotectFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only this assembly builds these args, normally from the completion callback.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' This throws when the call failed or was cancelled, so Result can be read only
                ' after a successful completion.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
