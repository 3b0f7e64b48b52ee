Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace webservice.ServerCheckUserComputer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="filewsdlBinding", [Namespace]:="urn:filewsdl")>  _
    Partial Public Class filewsdl
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The endpoint URL comes from the application setting at construction, so every instance
        ''' targets the configured server until its Url is changed.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.Url = Global.LibraryIx.My.MySettings.Default.BackupIx_webservice_ServerCheckUserComputer_filewsdl
        End Sub
        
        ''' <summary>
        ''' Parameters are written as elements named after the parameters in the urn:filewsdl
        ''' namespace, so renaming username, password or computerName changes the request the server
        ''' receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("urn:filewsdl#ServerCheckUserComputer", RequestNamespace:="urn:filewsdl", ResponseNamespace:="urn:filewsdl")>  _
        Public Function ServerCheckUserComputer(ByVal username As String, ByVal password As String, ByVal computerName As String) As <System.Xml.Serialization.SoapElementAttribute("rc")> Long
            ' The call is synchronous; a SOAP fault from the server surfaces as a SoapException,
            ' not as a return code.
            Dim results() As Object = Me.Invoke("ServerCheckUserComputer", New Object() {username, password, computerName})
            ' The first result holds the value of the response's rc element, converted to Long.
            Return CType(results(0),Long)
        End Function
    End Class
    
End Namespace
