Imports LibraryIx

''' <summary>
''' The start: StartupForm opens the first-run or the main window and shows the state in the tray icon.
''' </summary>
Public Class StartTests

    Private Const Complete As String = "BackupConfigurationComplete"

    <Fact>
    Public Sub StartupFormOpensTheWelcomeUntilConfiguredThenTheMainWindow()
        TestSupport.Prepare()
        SettingManager.SetApplicationSetting(Complete, "0")
        Dim startup As New BackupIx.StartupForm()
        startup.Show()
        Assert.True(Global.My.MyProject.Forms.ConfigurationWelcomeForm.Visible)
        Assert.Contains("BackupIx n'est pas configur", startup.backupixNotifyIcon.Text)
        Global.My.MyProject.Forms.ConfigurationWelcomeForm.Close()
        startup.Close()

        SettingManager.SetApplicationSetting(Complete, "1")
        startup = New BackupIx.StartupForm()
        startup.Show()
        Assert.True(Global.My.MyProject.Forms.MainForm.Visible)
        Global.My.MyProject.Forms.MainForm.Close()
        startup.Close()
    End Sub

End Class
