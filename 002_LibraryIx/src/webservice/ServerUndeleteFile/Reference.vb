' Client proxy for one SOAP RPC operation that sends three strings, a Long and one more string,
' and returns an Integer, either blocking or through an event raised on completion. The endpoint
' comes from application settings. A private flag records whether default credentials were turned
' on by the constructor for a URL that IsLocalFileSystemWebService accepts or set by a caller, and
' the Url setter reads that flag before turning them off. Replies travel from Invoke, or from
' InvokeAsync through a cached completion callback, into ServerUndeleteFileCompletedEventArgs.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerUndeleteFile
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Assigned on the first asynchronous call and reused for every later one.
        ''' </summary>
        Private ServerUndeleteFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once any caller assigns UseDefaultCredentials or the settings URL fails
        ''' IsLocalFileSystemWebService; only then is a later Url change kept from clearing
        ''' credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Runs through the shadowed Url setter below, which consults the credential flag.
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerUndeleteFile_filewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Set after the line above, whose setter would otherwise leave the flag True.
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
                ' Clears credentials only when the old URL was accepted, the constructor set them,
                ' and the new URL is rejected, such as one on a port below 1024.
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
        
        '''<remarks/>
        Public Event ServerUndeleteFileCompleted As ServerUndeleteFileCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerUndeleteFile", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerUndeleteFile(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            ' fileId travels as a Long in fourth position; the operation name is decoded from the
            ' literal on each call, and element 0 of the reply becomes the Integer result.
            Dim results() As Object = Me.Invoke(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAVQBuAGQAZQBsAGUAdABlAEYAaQBsAGUA"), New Object() {username, passwordHash, computername, fileId, fileName})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ServerUndeleteFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String)
            ' Uses Nothing as the user state, so CancelAsync cannot single out this call by state.
            Me.ServerUndeleteFileAsync(username, passwordHash, computername, fileId, fileName, Nothing)
        End Sub
        
        Public Overloads Sub ServerUndeleteFileAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal fileId As Long, ByVal fileName As String, ByVal userState As Object)
            If (Me.ServerUndeleteFileOperationCompleted Is Nothing) Then
                ' Binding the completion method once avoids a new delegate for each asynchronous
                ' call.
                Me.ServerUndeleteFileOperationCompleted = AddressOf Me.OnServerUndeleteFileOperationCompleted
            End If
            Me.InvokeAsync(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAVQBuAGQAZQBsAGUAdABlAEYAaQBsAGUA"), New Object() {username, passwordHash, computername, fileId, fileName}, Me.ServerUndeleteFileOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnServerUndeleteFileOperationCompleted(ByVal arg As Object)
            ' Checks the event's backing field, so without a handler the reply is discarded and no
            ' arguments are built.
            If (Not (Me.ServerUndeleteFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied as received from the base
                ' class.
                RaiseEvent ServerUndeleteFileCompleted(Me, New ServerUndeleteFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Only a call started with the same userState object is cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Requires a port of 1024 or more and a host matching, ignoring case, a name decoded at
        ''' call time; port 1024 with that host passes, port 1023 fails. Nothing and the
        ''' String.Empty instance return False early, and System.Uri throws for text it cannot parse
        ''' as an absolute URI.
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
    ''' Handler signature for ServerUndeleteFileCompleted; e.Result gives the Integer reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerUndeleteFileCompletedEventHandler(ByVal sender As Object, ByVal e As ServerUndeleteFileCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerUndeleteFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply array from the call; only element 0 is used.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                ' Throws for a failed or cancelled call, so a handler must check Error or
                ' Cancelled first to avoid the exception.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
End Namespace
