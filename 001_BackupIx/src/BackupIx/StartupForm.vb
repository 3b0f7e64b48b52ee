Imports BackupRestore2
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
'Hidden main form of the application: it owns the tray icon and opens the first window.
Public Class StartupForm

    Private Sub StartupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Missing art: a blank placeholder icon
        backupixNotifyIcon.Icon = System.Drawing.Icon.FromHandle(New System.Drawing.Bitmap(16, 16).GetHicon())
        ' The tray text is set once now, so it does not wait for the first tick.
        RefreshTrayText()
        ' From here on, each tick refreshes the tray text and the open main window, and raises a
        ' pending notification.
        NotificationTimer.Start()
        ' This is the same setting key that PassPhraseForm.RegisterPassphrase sets to 1 at the end
        ' of setup. Any other value, including an unset one, starts the setup windows instead.
        If SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA")) <> 1 Then
            My.Forms.ConfigurationWelcomeForm.Show()
        Else
            My.Forms.MainForm.Show()
        End If
    End Sub

    Private Sub StartupForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Hiding on Shown, after the form first appears, keeps it as the application's main form
        ' while it is out of sight. A Hide during Load would be undone when the form is then
        ' displayed.
        Me.Hide()
    End Sub

    Private Sub RefreshTrayText()
        Dim trayText As String = ""
        ' If TryLoadConfiguration fails, the tray keeps its previous text.
        If AppSettings.TryLoadConfiguration(trayText) Then
            'A tray icon's text holds at most 63 characters
            backupixNotifyIcon.Text = Strings.Left(trayText, 63)
        End If
    End Sub

    Private Sub NotificationTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationTimer.Tick
        RefreshTrayText()
        'The main window, while it is open, follows the state of the backups
        If Application.OpenForms.OfType(Of MainForm)().Any() Then
            ' Checking OpenForms first keeps My.Forms.MainForm from creating a new, unseen
            ' instance just to update it.
            My.Forms.MainForm.CallUpdateGlobalStatusTab()
            My.Forms.MainForm.CallUpdateStatusTab()
        End If
        ' A new NotificationManager is made on each tick, and at most one notification is shown
        ' per tick. An empty code means there is none to raise.
        Dim notif As NotificationManager.Notification = New NotificationManager().GetNextNotificationToBeRaised()
        If notif.code <> "" Then
            Select Case notif.criticality
                Case NotificationManager.NotificationCriticality.Critical
                    backupixNotifyIcon.BalloonTipIcon = ToolTipIcon.Error
                Case NotificationManager.NotificationCriticality.Warning
                    backupixNotifyIcon.BalloonTipIcon = ToolTipIcon.Warning
                ' Any criticality other than Critical or Warning gets the information icon.
                Case Else
                    backupixNotifyIcon.BalloonTipIcon = ToolTipIcon.Info
            End Select
            backupixNotifyIcon.BalloonTipTitle = StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4AA==")
            backupixNotifyIcon.BalloonTipText = notif.message
            ' The 10000 ms timeout is only a request, and Windows may show the balloon for a
            ' different time.
            backupixNotifyIcon.ShowBalloonTip(10000)
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the tray icon and the Open menu item share this handler. Activate brings the
    ''' window forward if it is already open.
    ''' </summary>
    Private Sub OpenMainForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles backupixNotifyIcon.DoubleClick, OpenToolStripMenuItem.Click
        My.Forms.MainForm.Show()
        My.Forms.MainForm.Activate()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Disposing the icon before exiting removes it from the tray at once, rather than leaving
        ' a stale icon behind.
        backupixNotifyIcon.Dispose()
        System.Windows.Forms.Application.Exit()
    End Sub

End Class
End Namespace
