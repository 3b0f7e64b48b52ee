' Defines the DeletedFile record and a client for the remote ServerListDeletedFiles SOAP RPC
' operation. The operation takes a username, a password hash and a computer name, and replies with
' an array of DeletedFile. DeletedFile is a plain property bag that the SOAP serializer fills from
' the reply. SoapInclude registers it on the client so that its encoded type in
' urn:ListDeletedFileswsdl can be read. The client reads its endpoint from an application setting
' and calls either Invoke or InvokeAsync, reporting async completion through the
' ServerListDeletedFilesCompleted event. Its Url and UseDefaultCredentials wrappers tie default
' credentials to whether the endpoint is on this machine.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerListDeletedFiles
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:ListDeletedFileswsdl")>  _
    Public Class DeletedFile
        
        ''' <summary>
        ''' Id of the directory holding the file. Like fileId it is a Long, while the length below
        ''' is only an Integer.
        ''' </summary>
        Private dirIdField As Long
        
        Private dirNameField As String
        
        Private fileIdField As Long
        
        Private fileNameField As String
        
        ''' <summary>
        ''' Status text exactly as the service sends it; no set of allowed values is defined here.
        ''' </summary>
        Private statusField As String
        
        ''' <summary>
        ''' Both timestamps stay strings. Nothing here parses them, so any format checks fall to
        ''' whoever reads them.
        ''' </summary>
        Private dateTimeStatusField As String
        
        Private dateTimeModifiedField As String
        
        ''' <summary>
        ''' An Integer, so it holds lengths only up to Integer.MaxValue.
        ''' </summary>
        Private fileLenField As Integer
        
        '''<remarks/>
        Public Property dirId() As Long
            Get
                Return Me.dirIdField
            End Get
            Set
                Me.dirIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dirName() As String
            Get
                Return Me.dirNameField
            End Get
            Set
                Me.dirNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileId() As Long
            Get
                Return Me.fileIdField
            End Get
            Set
                Me.fileIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property status() As String
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dateTimeStatus() As String
            Get
                Return Me.dateTimeStatusField
            End Get
            Set
                Me.dateTimeStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property dateTimeModified() As String
            Get
                Return Me.dateTimeModifiedField
            End Get
            Set
                Me.dateTimeModifiedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileLen() As Integer
            Get
                Return Me.fileLenField
            End Get
            Set
                Me.fileLenField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ListDeletedFileswsdlBinding", [Namespace]:="urn:ListDeletedFileswsdl"),  _
     System.Xml.Serialization.SoapIncludeAttribute(GetType(DeletedFile))>  _
    Partial Public Class ListDeletedFileswsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' One callback shared by every async call on this instance, set on first use.
        ''' </summary>
        Private ServerListDeletedFilesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Tracks whether the credentials count as chosen. It ends construction False only when the
        ''' configured endpoint is local.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.SaveIt_www_prinebex_com_ServerListDeletedFiles_ListDeletedFileswsdl
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which records an explicit choice, so the
                ' flag is reset to False right after. Swapping these two lines would leave the
                ' flag True.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a remote endpoint, the current credential setting is treated as deliberate,
                ' so later Url changes never touch it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is local, no one has set
                ' credentials, and the new URL is not local. A local-to-local change, or any
                ' change away from a remote URL, keeps the current credential setting.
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
                ' Marking the choice here stops the Url setter from overriding it later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ServerListDeletedFilesCompleted As ServerListDeletedFilesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:ListDeletedFileswsdl#ServerListDeletedFiles", RequestNamespace:="urn:ListDeletedFileswsdl", ResponseNamespace:="urn:ListDeletedFileswsdl")>  _
        Public Function ServerListDeletedFiles(ByVal username As String, ByVal passwordHash As String, ByVal computername As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> DeletedFile()
            ' Invoke sends the three arguments, in this order, as the RPC parameters. The first
            ' reply element is the rc array, cast back to DeletedFile().
            Dim results() As Object = Me.Invoke("ServerListDeletedFiles", New Object() {username, passwordHash, computername})
            Return CType(results(0),DeletedFile())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ServerListDeletedFilesAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String)
            ' Passes Nothing as userState, so the completed event's UserState is Nothing for calls
            ' made through this overload.
            Me.ServerListDeletedFilesAsync(username, passwordHash, computername, Nothing)
        End Sub
        
        Public Overloads Sub ServerListDeletedFilesAsync(ByVal username As String, ByVal passwordHash As String, ByVal computername As String, ByVal userState As Object)
            If (Me.ServerListDeletedFilesOperationCompleted Is Nothing) Then
                Me.ServerListDeletedFilesOperationCompleted = AddressOf Me.OnServerListDeletedFilesOperationCompleted
            End If
            Me.InvokeAsync("ServerListDeletedFiles", New Object() {username, passwordHash, computername}, Me.ServerListDeletedFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnServerListDeletedFilesOperationCompleted(ByVal arg As Object)
            ' Without subscribers, the finished call's results and any error are dropped silently.
            If (Not (Me.ServerListDeletedFilesCompletedEvent) Is Nothing) Then
                ' The fields of the InvokeAsync completion arguments are copied into the typed
                ' event arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ServerListDeletedFilesCompleted(Me, New ServerListDeletedFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending async call that was started with the same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException when url is not an absolute URI, so a bad setting surfaces
            ' from the constructor or from the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, System.Windows.Forms.SystemInformation.ComputerName, System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
        
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub ServerListDeletedFilesCompletedEventHandler(ByVal sender As Object, ByVal e As ServerListDeletedFilesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ServerListDeletedFilesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Holds the raw reply array, which is read only through Result after the error check.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As DeletedFile()
            Get
                ' Throws if the call failed or was cancelled, so a handler should check Error or
                ' Cancelled first, or catch the exception here.
                Me.RaiseExceptionIfNecessary
                ' The cast needs the reply's first element to be a DeletedFile array.
                Return CType(Me.results(0),DeletedFile())
            End Get
        End Property
    End Class
End Namespace
