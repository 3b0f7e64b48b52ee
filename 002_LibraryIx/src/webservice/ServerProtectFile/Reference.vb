' Calls the remote SOAP RPC operation ServerProtectFile, sending a user name, password hash,
' computer name, file id and file name and getting back an integer from the element rc. Calls are
' made either by blocking Invoke or by InvokeAsync, which completes through a lazily created
' callback that raises ServerProtectFileCompleted. A flag shared by the Url and
' UseDefaultCredentials overrides lets automatically enabled default credentials be dropped when
' the URL leaves a local endpoint.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace webservice.ServerProtectFile
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first async call and reused, so every completion goes through
        ''' OnServerProtectFileOperationCompleted.
        ''' </summary>
        Private ServerProtectFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were enabled by the constructor for a local URL and
        ''' the caller has not set them since.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The property set on a local URL flips the flag to true, so it is reset to false
        ''' afterwards to record that the credentials were chosen automatically.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerProtectFile_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Only a move from a local URL to a non-local one, with credentials still automatic,
        ''' clears UseDefaultCredentials; every other change just stores the URL.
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
        ''' Any caller assignment makes the value sticky across later Url changes.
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
        
        Public Event ServerProtectFileCompleted As ServerProtectFileCompletedEventHandler

        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerProtectFile", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerProtectFile(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            ' Five arguments are passed by position in the service's order. Invoke blocks, and
            ' throws on SOAP faults or transport errors.
            Dim results() As Object = Me.Invoke("ServerProtectFile", New Object() {username, passwordHash, computername, fileId, fileName})
            ' The service's integer code is returned unchanged; this method gives it no meaning.
            Return CType(results(0),Integer)
        End Function

        Public Overloads Sub ServerProtectFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String)
            Me.ServerProtectFileAsync(username, passwordHash, computername, fileId, fileName, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is assigned once, then the call is queued with userState as the key for
        ''' CancelAsync and for the completed args.
        ''' </summary>
        Public Overloads Sub ServerProtectFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal userState As Object)
            If (Me.ServerProtectFileOperationCompleted Is Nothing) Then
                Me.ServerProtectFileOperationCompleted = AddressOf Me.OnServerProtectFileOperationCompleted
            End If
            Me.InvokeAsync("ServerProtectFile", New Object() {username, passwordHash, computername, fileId, fileName}, Me.ServerProtectFileOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Without an attached handler the outcome is dropped; otherwise the results, error and
        ''' cancellation state are wrapped in typed args.
        ''' </summary>
        Private Sub OnServerProtectFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.ServerProtectFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerProtectFileCompleted(Me, New ServerProtectFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Matches the pending call by the userState it was started with.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only for a port of 1024 or higher on the host decoded from the Base64 UTF-16
        ''' constant, compared case-insensitively. Nothing gives false, and System.Uri throws on
        ''' malformed or relative text.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerProtectFileCompletedEventHandler(ByVal sender As Object, ByVal e As ServerProtectFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerProtectFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Throws the stored error, or signals cancellation, before returning element 0 as an
        ''' Integer.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
