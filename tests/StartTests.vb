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
        ' While the main window is open, the timer keeps its status current
        SettingManager.SetApplicationSetting("BackupRequested", "0")
        SettingManager.SetApplicationSetting("DaillyBackupStart", New DateTime(2001, 1, 10, 6, 15, 0).ToString())
        startup.NotificationTimer.Interval = 50
        Dim waitUntil As DateTime = Now.AddSeconds(5)
        Do Until Global.My.MyProject.Forms.MainForm.LastBackupGlobalStatusTextBox.Text.EndsWith("06:15") OrElse Now > waitUntil
            Application.DoEvents()
        Loop
        Assert.EndsWith("06:15", Global.My.MyProject.Forms.MainForm.LastBackupGlobalStatusTextBox.Text)
        Global.My.MyProject.Forms.MainForm.Close()
        ' The tray icon goes as on Quit, with the balloon that the timer may have shown
        startup.backupixNotifyIcon.Dispose()
        startup.Close()
    End Sub

End Class
