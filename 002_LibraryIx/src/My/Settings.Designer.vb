Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings),MySettings)
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerCheckPassphrase")>  _
        Public ReadOnly Property BackupIx_webservice_ServerCheckPassphrase_filewsdl() As String
            Get
                Return CType(Me("BackupIx_webservice_ServerCheckPassphrase_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerCheckUserComputer")>  _
        Public ReadOnly Property BackupIx_webservice_ServerCheckUserComputer_filewsdl() As String
            Get
                Return CType(Me("BackupIx_webservice_ServerCheckUserComputer_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerCheckUser")>  _
        Public ReadOnly Property BackupIx_webservice_ServerCheckUser_filewsdl() As String
            Get
                Return CType(Me("BackupIx_webservice_ServerCheckUser_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerRegisterPassphrase")>  _
        Public ReadOnly Property BackupIx_webservice_ServerRegisterPassphrase_filewsdl() As String
            Get
                Return CType(Me("BackupIx_webservice_ServerRegisterPassphrase_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerUnprotectFile")>  _
        Public ReadOnly Property BackupIx_webservice_ServerUnprotectFile_filewsdl() As String
            Get
                Return CType(Me("BackupIx_webservice_ServerUnprotectFile_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerBackupComplete")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerBackupComplete_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerBackupComplete_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerBlockReceive")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerBlockReceive_blockwsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerBlockReceive_blockwsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerBlockTransfer")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerBlockTransfer_blockwsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerBlockTransfer_blockwsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerChangePassword")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerChangePassword_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerChangePassword_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerDeleteDir")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerDeleteDir_restorewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerDeleteDir_restorewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerDeleteFile")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerDeleteFile_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerDeleteFile_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerEraseDeletedFiles")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerEraseDeletedFiles_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerEraseDeletedFiles_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerGetComputerInfo")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerGetComputerInfo_getcomputerinfowsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerGetComputerInfo_getcomputerinfowsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerInitialiseBackup")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerInitialiseBackup_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerInitialiseBackup_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerInitialiseBlockTransfer")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerInitialiseBlockTransfer_blockwsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerInitialiseBlockTransfer_blockwsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerInitialiseFileTransfer")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerInitialiseFileTransfer_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerInitialiseFileTransfer_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerListComputer")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerListComputer_restorewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerListComputer_restorewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerListDeletedFiles")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerListDeletedFiles_ListDeletedFileswsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerListDeletedFiles_ListDeletedFileswsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerListDir")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerListDir_restorewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerListDir_restorewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerListFiles")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerListFiles_listfileswsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerListFiles_listfileswsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerListVersions")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerListVersions_listversionsswsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerListVersions_listversionsswsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerProtectFile")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerProtectFile_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerProtectFile_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerPurgeFile")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerPurgeFile_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerPurgeFile_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerRegisterComputer")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerRegisterComputer_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerRegisterComputer_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerRegisterUserComputer")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerRegisterUserCompute_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerRegisterUserCompute_filewsdl"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8089/ServerUndeleteFile")>  _
        Public ReadOnly Property SaveIt_www_prinebex_com_ServerUndeleteFile_filewsdl() As String
            Get
                Return CType(Me("SaveIt_www_prinebex_com_ServerUndeleteFile_filewsdl"),String)
            End Get
        End Property
    End Class
End Namespace
