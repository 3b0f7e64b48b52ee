' Client proxy that invokes the server's ServerEraseDeletedFiles operation with only a user name,
' password hash and computer name, and returns its integer "rc" code. Construction reads the
' address from application settings and may enable default credentials for a recognised endpoint.
' useDefaultCredentialsSetExplicitly then lets the Url setter undo that, but only if no caller has
' touched UseDefaultCredentials. Results arrive either directly from the blocking method or from
' ServerEraseDeletedFilesAsync through the ServerEraseDeletedFilesCompleted event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerEraseDeletedFiles
    
    <CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private ServerEraseDeletedFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Shared by the constructor and both shadowed setters; false means default credentials
        ''' were enabled automatically.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerEraseDeletedFiles_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment passes through the shadowed setter and sets the flag true, which
                ' the next line undoes.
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
                ' Example: the base URL is recognised, no caller set credentials, and the new
                ' value is on port 443 of any host, so default credentials are switched off before
                ' the new URL is stored.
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
        
        Public Event ServerEraseDeletedFilesCompleted As ServerEraseDeletedFilesCompletedEventHandler
        
        ''' <summary>
        ''' Sends three arguments in this order with no id or name, and converts element 0 of the
        ''' reply to Integer; the operation name is decoded from a Base64 string on each call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerEraseDeletedFiles", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerEraseDeletedFiles(ByVal username As String, ByVal passwordHash As String, ByVal computername As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            Dim results() As Object = Me.Invoke(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIARQByAGEAcwBlAEQAZQBsAGUAdABlAGQARgBpAGwAZQBzAA=="), New Object() {username, passwordHash, computername})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ServerEraseDeletedFilesAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String)
            Me.ServerEraseDeletedFilesAsync(username, passwordHash, computername, Nothing)
        End Sub
        
        Public Overloads Sub ServerEraseDeletedFilesAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal userState As Object)
            If (Me.ServerEraseDeletedFilesOperationCompleted Is Nothing) Then
                ' Created lazily and kept, so repeated asynchronous calls share one callback.
                Me.ServerEraseDeletedFilesOperationCompleted = AddressOf Me.OnServerEraseDeletedFilesOperationCompleted
            End If
            Me.InvokeAsync(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIARQByAGEAcwBlAEQAZQBsAGUAdABlAGQARgBpAGwAZQBzAA=="), New Object() {username, passwordHash, computername}, Me.ServerEraseDeletedFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerEraseDeletedFilesOperationCompleted(ByVal state As Object)
            ' Skips the work entirely if no handler is attached; otherwise it wraps the base
            ' class's results, error, cancellation flag and user state in the event arguments.
            If (Not (Me.ServerEraseDeletedFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(state,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerEraseDeletedFilesCompleted(Me, New ServerEraseDeletedFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only affects a pending call whose userState matches the one given here.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' The test is port 1024 or above plus a case-insensitive host match against a decoded
        ''' name; a string that is not a URI throws from the Uri constructor.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, StringHelpers.StringDecoder.DecodeBase64Unicode("bABvAGMAYQBsAEgAbwBzAHQA"), System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Handlers receive the proxy as sender and the completed call's arguments.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerEraseDeletedFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ServerEraseDeletedFilesCompletedEventArgs)
    
End Namespace
