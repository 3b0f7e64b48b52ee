' STAND-IN for the BackupIx Windows installer. On Windows the installer sets the program up; on this
' machine this console program does it: it calls LibraryIx's SettingManager.InitialiseApplicationSettings
' (every setting back to its default, in the registry, here Mono's files under /etc/mono/registry)
' and then points ApplicationPath and TemporaryDir, whose defaults are Windows paths, at folders of
' this machine, creating them.
'
' Start:  mono Setup.exe [ApplicationPath [TemporaryDir]]
'         defaults: $HOME/.backupix and /tmp/backupix
Module Program

    Function Main(ByVal args As String()) As Integer
        Dim applicationPath As String = If(args.Length > 0, args(0), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".backupix"))
        Dim temporaryDir As String = If(args.Length > 1, args(1), Path.Combine(Path.GetTempPath(), "backupix"))
        Directory.CreateDirectory(applicationPath)
        Directory.CreateDirectory(temporaryDir)
        If Not LibraryIx.SettingManager.InitialiseApplicationSettings() _
            OrElse Not LibraryIx.SettingManager.SetApplicationSetting("ApplicationPath", Path.GetFullPath(applicationPath)) _
            OrElse Not LibraryIx.SettingManager.SetApplicationSetting("TemporaryDir", Path.GetFullPath(temporaryDir)) Then
            Console.WriteLine("Installation impossible : les réglages n'ont pas pu être écrits.")
            Return 1
        End If
        Console.WriteLine("BackupIx installé : ApplicationPath = " & Path.GetFullPath(applicationPath) & ", TemporaryDir = " & Path.GetFullPath(temporaryDir))
        Return 0
    End Function

End Module
