Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerGetComputerInfo
    
    ''' <summary>
    ''' Serializable data object returned by ServerGetComputerInfo; each public property wraps one
    ''' private field so the XML serializer can fill it from the encoded reply. It does no
    ''' validation, so values are kept exactly as the service sends them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:getcomputerinfowsdl"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ComputerInfo
        
        Private computerIdField As Long
        
        Private quotaField As Long
        
        ''' <summary>
        ''' Kept as a String, not parsed into a date, so whatever format the service returns is
        ''' stored unchanged.
        ''' </summary>
        Private expirationDateField As String
        
        Private numberOfFilesField As Long
        
        Private totalFileVolumeField As Long
        
        Private encryptedComputerNameField As String
        
        Public Property computerId() As Long
            Get
                Return Me.computerIdField
            End Get
            Set
                Me.computerIdField = value
            End Set
        End Property
        
        Public Property quota() As Long
            Get
                Return Me.quotaField
            End Get
            Set
                Me.quotaField = value
            End Set
        End Property
        
        Public Property expirationDate() As String
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        Public Property numberOfFiles() As Long
            Get
                Return Me.numberOfFilesField
            End Get
            Set
                Me.numberOfFilesField = value
            End Set
        End Property
        
        Public Property totalFileVolume() As Long
            Get
                Return Me.totalFileVolumeField
            End Get
            Set
                Me.totalFileVolumeField = value
            End Set
        End Property
        
        Public Property encryptedComputerName() As String
            Get
                Return Me.encryptedComputerNameField
            End Get
            Set
                Me.encryptedComputerNameField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="getcomputerinfowsdlBinding", [Namespace]:="urn:getcomputerinfowsdl")>  _
    Partial Public Class getcomputerinfowsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused afterwards, so later calls pass the
        ''' same callback to InvokeAsync.
        ''' </summary>
        Private ServerGetComputerInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether a caller chose the credentials setting; the Url setter only turns
        ''' default credentials off again when they were switched on automatically here.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' Assigned through the shadowed Url property below, so its credential check runs
            ' during construction too.
            Me.Url = Global.LibraryIx.My.MySettings.Default.SaveIt_www_prinebex_com_ServerGetComputerInfo_getcomputerinfowsdl
            ' For a localhost address on port 1024 or higher, default credentials are switched on.
            ' Setting them through the shadowed property marks them explicit, so the next line
            ' clears that mark to show the choice was automatic.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Any other address counts as explicit, so later Url changes never touch the
                ' credentials setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Leaving a local address for a non-local one drops automatically enabled
                ' credentials, so the current user's credentials are not carried to the new host.
                ' Writing to MyBase leaves the explicit flag unchanged.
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
                ' Any assignment from outside marks the choice as explicit, which switches off the
                ' automatic reset in the Url setter.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event ServerGetComputerInfoCompleted As ServerGetComputerInfoCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:getcomputerinfowsdl#ServerGetComputerInfo", RequestNamespace:="urn:getcomputerinfowsdl", ResponseNamespace:="urn:getcomputerinfowsdl")>  _
        Public Function ServerGetComputerInfo(ByVal username As String, ByVal passwordHash As String, ByVal computername As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> ComputerInfo
            ' Sends the three arguments in this order as an RPC-style SOAP request and blocks
            ' until the reply arrives; element 0 is the "rc" reply element converted to
            ' ComputerInfo. Faults and transport errors surface as exceptions.
            Dim results() As Object = Me.Invoke("ServerGetComputerInfo", New Object() {username, passwordHash, computername})
            Return CType(results(0),ComputerInfo)
        End Function
        
        Public Overloads Sub ServerGetComputerInfoAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String)
            Me.ServerGetComputerInfoAsync(username, passwordHash, computername, Nothing)
        End Sub
        
        Public Overloads Sub ServerGetComputerInfoAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal userState As Object)
            If (Me.ServerGetComputerInfoOperationCompleted Is Nothing) Then
                Me.ServerGetComputerInfoOperationCompleted = AddressOf Me.OnServerGetComputerInfoOperationCompleted
            End If
            ' Returns at once; when the call ends, the stored callback turns the outcome into the
            ' completion event.
            Me.InvokeAsync("ServerGetComputerInfo", New Object() {username, passwordHash, computername}, Me.ServerGetComputerInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerGetComputerInfoOperationCompleted(ByVal arg As Object)
            ' The hidden backing field of the event is Nothing when no handler is attached, and in
            ' that case the outcome is dropped without notice.
            If (Not (Me.ServerGetComputerInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error and cancel state are passed through rather than thrown here; they
                ' surface when a handler reads Result.
                RaiseEvent ServerGetComputerInfoCompleted(Me, New ServerGetComputerInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending asynchronous call started with the same userState.
        ''' </summary>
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
    
    ''' <summary>
    ''' Signature that handlers of the ServerGetComputerInfoCompleted event must match.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerGetComputerInfoCompletedEventHandler(ByVal sender As Object, ByVal e As ServerGetComputerInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerGetComputerInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Reply values from the completed call; index 0 is the ComputerInfo object.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ComputerInfo
            Get
                ' Throws the stored error or a cancellation error first, so a failed call never
                ' yields Nothing as a valid result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),ComputerInfo)
            End Get
        End Property
    End Class
    
End Namespace
