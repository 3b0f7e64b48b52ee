' Client proxy for a SOAP RPC operation that deletes one file, identified by a Long id and a name,
' and reports the server's integer "rc" code. The address comes from application settings.
' useDefaultCredentialsSetExplicitly records whether default credentials were chosen by a caller
' or enabled automatically for a recognised endpoint, and the Url setter consults it. Calls go
' either through the blocking ServerDeleteFile or through ServerDeleteFileAsync, whose completion
' reaches callers as ServerDeleteFileCompleted with a ServerDeleteFileCompletedEventArgs.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerDeleteFile
    
    <CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Built once, on the first asynchronous call, and reused by every later one.
        ''' </summary>
        Private ServerDeleteFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter, so its credential check runs before the
            ' address is stored.
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerDeleteFile_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Clears the flag that the shadowed setter on the previous line just set, marking
                ' this choice as automatic.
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
                ' The three checks together are: the old URL is recognised, the flag is false, and
                ' the new URL is not recognised. Only that combination resets default credentials,
                ' so an address change never overrides a setting a caller made.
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
        
        Public Event ServerDeleteFileCompleted As ServerDeleteFileCompletedEventHandler
        
        ''' <summary>
        ''' Arguments are serialised in the listed order under urn:filewsdl, with fileId sent as a
        ''' Long; element 0 of the reply is converted to Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerDeleteFile", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerDeleteFile(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            Dim results() As Object = Me.Invoke(StringHelpers.StringDecoder.DecodeBase64Unicode("UwTkULJZplJlLLIVCBSgJOaFRKZ7EWQEIzEmAXbUWUH="), New Object() {username, passwordHash, computername, fileId, fileName})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ServerDeleteFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String)
            Me.ServerDeleteFileAsync(username, passwordHash, computername, fileId, fileName, Nothing)
        End Sub
        
        Public Overloads Sub ServerDeleteFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal userState As Object)
            If (Me.ServerDeleteFileOperationCompleted Is Nothing) Then
                Me.ServerDeleteFileOperationCompleted = AddressOf Me.OnServerDeleteFileOperationCompleted
            End If
            Me.InvokeAsync(StringHelpers.StringDecoder.DecodeBase64Unicode("UwTkULJZplJlLLIVCBSgJOaFRKZ7EWQEIzEmAXbUWUH="), New Object() {username, passwordHash, computername, fileId, fileName}, Me.ServerDeleteFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerDeleteFileOperationCompleted(ByVal state As Object)
            ' With no handler attached, the outcome is dropped, including any error.
            If (Not (Me.ServerDeleteFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(state,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerDeleteFileCompleted(Me, New ServerDeleteFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with this same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Null or empty input is never recognised and needs no parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Only the port and host of the parsed URI matter, so any path on a matching host at
            ' port 1024 or above counts.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, StringHelpers.StringDecoder.DecodeBase64Unicode("bABvAGMAYQBsAEgAbwBzAHQA"), System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    ''' <summary>
    ''' Signature for ServerDeleteFileCompleted handlers; sender is the proxy that ran the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerDeleteFileCompletedEventHandler(ByVal sender As Object, ByVal e As ServerDeleteFileCompletedEventArgs)
    
    <CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class ServerDeleteFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            Get
                ' Reading Result rethrows the call's failure or reports cancellation, so handlers
                ' check Error and Cancelled first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
End Namespace
