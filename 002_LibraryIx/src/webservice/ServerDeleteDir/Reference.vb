' Client proxy that asks a SOAP RPC endpoint to delete a directory and returns its integer "rc"
' code, either blocking or through a completion event. The endpoint address comes from application
' settings. The private useDefaultCredentialsSetExplicitly flag links the constructor with the Url
' and UseDefaultCredentials setters, so that default credentials switched on automatically are
' dropped when the URL moves elsewhere. The asynchronous path runs InvokeAsync, then
' OnServerDeleteDirOperationCompleted, then ServerDeleteDirCompletedEventArgs, whose Result
' rethrows any failure.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerDeleteDir
    
    <CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="dirwsdlBinding", [Namespace]:="urn:dirwsdl")>  _
    Partial Public Class dirwsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private ServerDeleteDirOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were switched on by the constructor rather than
        ''' chosen by a caller; only then may the Url setter turn them off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerDeleteDir_restorewsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Has to follow the line above, because the shadowed UseDefaultCredentials setter
                ' has just marked the flag true.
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
                ' Turns default credentials off only when the current URL is recognised, no caller
                ' has chosen a setting, and the new URL is not recognised. Example: built with a
                ' recognised address and then pointed at one on port 80, credentials go off; had a
                ' caller set UseDefaultCredentials first, they stay as set. Writing the base
                ' property directly keeps the flag false.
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
                ' Any assignment, even of the current value, stops the Url setter from changing
                ' credentials later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerDeleteDirCompleted As ServerDeleteDirCompletedEventHandler
        
        ''' <summary>
        ''' Blocking call: the five arguments go out in this order as an RPC request, and element 0
        ''' of the reply, the "rc" value, is converted to Integer; a SOAP fault surfaces as an
        ''' exception from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:dirwsdl#ServerDeleteDir", RequestNamespace:="urn:dirwsdl", ResponseNamespace:="urn:dirwsdl")>  _
        Public Function ServerDeleteDir(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal dirId As Long, ByVal dirName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            Dim results() As Object = Me.Invoke(StringHelpers.StringDecoder.DecodeBase64Unicode("UwStFJSZcdSnUFRFAQPhDCvFQNO6PFLCIOYuYMOK"), New Object() {username, passwordHash, computername, dirId, dirName})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub ServerDeleteDirAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal dirId As Long, ByVal dirName As String)
            Me.ServerDeleteDirAsync(username, passwordHash, computername, dirId, dirName, Nothing)
        End Sub
        
        Public Overloads Sub ServerDeleteDirAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal dirId As Long, ByVal dirName As String, ByVal userState As Object)
            If (Me.ServerDeleteDirOperationCompleted Is Nothing) Then
                Me.ServerDeleteDirOperationCompleted = AddressOf Me.OnServerDeleteDirOperationCompleted
            End If
            Me.InvokeAsync(StringHelpers.StringDecoder.DecodeBase64Unicode("UwStFJSZcdSnUFRFAQPhDCvFQNO6PFLCIOYuYMOK"), New Object() {username, passwordHash, computername, dirId, dirName}, Me.ServerDeleteDirOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerDeleteDirOperationCompleted(ByVal state As Object)
            ' Raised only when a handler is attached, otherwise the results are dropped; state is
            ' the InvokeCompletedEventArgs supplied by the base class.
            If (Not (Me.ServerDeleteDirCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(state,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerDeleteDirCompleted(Me, New ServerDeleteDirCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True when the port is 1024 or higher and the host equals, ignoring case, a fixed name
        ''' decoded on each call; null or empty input gives False. Example: a matching host on port
        ''' 8080 gives True, and the same host on port 80 gives False. A malformed non-empty URL
        ''' makes the Uri constructor throw.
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerDeleteDirCompletedEventHandler(ByVal sender As Object, ByVal e As ServerDeleteDirCompletedEventArgs)
    
    <CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class ServerDeleteDirCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As <System.Xml.Serialization.SoapElementAttribute("rc")> Integer
            Get
                ' Throws a TargetInvocationException wrapping Error if the call failed, or an
                ' InvalidOperationException if it was cancelled, so check those before reading
                ' Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
End Namespace
