' Carries one directory record as plain get/set properties over private fields, with no checks.
' Unset members keep their type defaults: 0 for both Long ids and Nothing for the name. SoapType
' places the class in the urn:restorewsdl namespace for SOAP-encoded serialization, and
' Serializable allows it to be serialized as a whole.
Option Strict On
Option Explicit On

Imports System

Namespace webservice.ServerListDir
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.SoapTypeAttribute([Namespace]:="urn:restorewsdl")>  _
    Public Class Directory
        
        Private dirIdField As Long
        
        Private dirNameField As String
        
        ''' <summary>
        ''' Another directory's id, as sent by the service; nothing here checks that it exists.
        ''' </summary>
        Private parentDirIdField As Long
        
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
        Public Property parentDirId() As Long
            Get
                Return Me.parentDirIdField
            End Get
            Set
                Me.parentDirIdField = value
            End Set
        End Property
    End Class
End Namespace
