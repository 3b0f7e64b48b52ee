' Data holder that XML serialization reads from or writes to the SOAP-encoded Computer type in the
' urn:restorewsdl namespace, pairing a numeric computer id with a computer name.
Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization

Namespace webservice.ServerListComputer
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:restorewsdl")>  _
    Public Class Computer
        
        ''' <summary>
        ''' Each property reads and writes its backing field with no checks, so values never set
        ''' stay at 0 and Nothing.
        ''' </summary>
        Private computerIdField As Long
        
        Private computerNameField As String
        
        Public Property computerId() As Long
            Get
                Return Me.computerIdField
            End Get
            Set
                Me.computerIdField = value
            End Set
        End Property
        
        Public Property computerName() As String
            Get
                Return Me.computerNameField
            End Get
            Set
                Me.computerNameField = value
            End Set
        End Property
    End Class
End Namespace
