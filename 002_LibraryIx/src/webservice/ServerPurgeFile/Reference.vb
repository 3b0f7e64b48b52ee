' Wraps the ServerPurgeFile RPC operation in namespace urn:filewsdl as a SOAP client, offering a
' blocking call and an event-based asynchronous call. The constructor takes the endpoint from
' application settings. The constructor and the shadowed Url setter both use
' IsLocalFileSystemWebService to decide whether default credentials should follow the endpoint.
' The private flag useDefaultCredentialsSetExplicitly is state shared by the constructor, Url and
' UseDefaultCredentials. Asynchronous calls finish through one cached callback, which copies the
' framework's completion data into ServerPurgeFileCompletedEventArgs and raises
' ServerPurgeFileCompleted.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerPurgeFile
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused by later ones, so every pending call
        ''' completes through the same handler.
        ''' </summary>
        Private ServerPurgeFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False means the credentials were chosen automatically from a local endpoint, so a later
        ''' Url change may undo them; True means they are left alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url setter, before the credential flag below is
            ' settled.
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerPurgeFile_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The shadowed setter has just set the flag to True, so it is reset here to mark
                ' the credentials as automatic rather than chosen by a caller.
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
                ' Default credentials are switched off only when all three tests pass: the old
                ' endpoint is local, the credentials were automatic, and the new endpoint is not
                ' local. For example, moving from localhost on port 8080 to a remote host clears
                ' them, but moving from one local port to another keeps them.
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
                ' Any caller assignment, even of the current value, stops Url changes from
                ' touching the credentials afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerPurgeFileCompleted As ServerPurgeFileCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerPurgeFile", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerPurgeFile(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal versionsToKeep As Integer) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            ' The argument array must follow the RPC parameter order. The reply's "rc" element
            ' comes back as the first entry of results.
            Dim results() As Object = Me.Invoke("ServerPurgeFile", New Object() {username, passwordHash, computername, fileId, fileName, versionsToKeep})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ServerPurgeFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal versionsToKeep As Integer)
            Me.ServerPurgeFileAsync(username, passwordHash, computername, fileId, fileName, versionsToKeep, Nothing)
        End Sub
        
        Public Overloads Sub ServerPurgeFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal versionsToKeep As Integer, ByVal userState As Object)
            ' Lazy setup: the delegate is built once and then reused for every asynchronous call
            ' on this instance.
            If (Me.ServerPurgeFileOperationCompleted Is Nothing) Then
                Me.ServerPurgeFileOperationCompleted = AddressOf Me.OnServerPurgeFileOperationCompleted
            End If
            ' userState is handed back in the event arguments, and it is the key CancelAsync uses
            ' to pick out this call.
            Me.InvokeAsync("ServerPurgeFile", New Object() {username, passwordHash, computername, fileId, fileName, versionsToKeep}, Me.ServerPurgeFileOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerPurgeFileOperationCompleted(ByVal arg As Object)
            ' ServerPurgeFileCompletedEvent is the backing delegate VB creates for the event. If
            ' no handler is attached, the completion is dropped without building event arguments.
            If (Not (Me.ServerPurgeFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerPurgeFileCompleted(Me, New ServerPurgeFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards the userState given to ServerPurgeFileAsync so that the matching pending call
        ''' is cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only for host "localhost", in any letter case, on port 1024 or above. For
        ''' example, localhost:8080 gives True, localhost:80 gives False, and a remote host on 8080
        ''' gives False. Nothing gives False, while a string that is not an absolute URI makes the
        ''' Uri constructor throw.
        ''' </summary>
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
    Public Delegate Sub ServerPurgeFileCompletedEventHandler(ByVal sender As Object, ByVal e As ServerPurgeFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ServerPurgeFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope, so only code in this assembly builds these arguments, normally from the
        ''' completion callback.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws instead of returning a value when the call failed or was cancelled, so
                ' Result can be read only after a successful completion.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
End Namespace
