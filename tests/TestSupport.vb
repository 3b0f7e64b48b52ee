''' <summary>
''' Set-up shared by the tests. The server stand-in runs on the port of the library's settings
''' (8089) before the run; the first call opens an account of its own on it (with this computer)
''' through ServerRegisterUserComputer. Every call points the shared registry settings at this
''' machine: folders in a temp folder, that account as the local credentials, no proxy.
''' </summary>
Friend Module TestSupport

    Friend ReadOnly User As String = "lib" & Guid.NewGuid().ToString("N").Substring(0, 12)
    Friend Const Pass As String = "secret1"
    Private registered As Boolean
    Private installed As Boolean

    Friend Function Prepare() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "backupix-tests")
        Directory.CreateDirectory(dir)
        ' The run starts from a registry of its own: the installer's settings first, as on a set-up machine
        If Not installed Then installed = LibraryIx.SettingManager.InitialiseApplicationSettings()
        For Each setting As String() In {New String() {"ApplicationPath", dir}, New String() {"TemporaryDir", dir}, New String() {"ProxyUseIEParameters", "0"}, New String() {"ProxyNeeded", "0"}, New String() {"DebugMode", "0"}}
            LibraryIx.SettingManager.SetApplicationSetting(setting(0), setting(1))
        Next
        LibraryIx.UserInfos.SetLocalUsername(User)
        LibraryIx.UserInfos.SetLocalPassword(Pass)
        If Not registered Then
            registered = (LibraryIx.WebServices.ServerRegisterUserComputer(User, Pass, User & "@example.com") = 0)
        End If
        Return dir
    End Function

End Module
