' Connects the main form's controls to stored application settings and to the backup library,
' moving values in both directions. Load methods read settings, or the directory list and log,
' into text boxes, check boxes and grids; Save methods write the controls back through
' SettingManager or DirectoryListManager. Every method reaches the single form instance through
' My.Forms.MainForm, so the form and its named controls and grid columns must exist before any
' call. Refresh methods rebuild status text from settings that other components update, and the
' enable/disable helpers keep dependent controls in step with their check boxes. The grid
' formatters run after each load because they address columns by index.
Imports App.Scheduling
Imports StringHelpers

Namespace ConfigurationViews
''' <summary>
''' Every public member here is callable from anywhere in the assembly without an instance; the
''' module keeps no fields, so all state lives in the form's controls and in SettingManager.
''' </summary>
Friend Module SettingsBinder

    ''' <summary>
    ''' Used as the progress channel by the long synchronous steps below.
    ''' </summary>
    Public Sub SetStatusText(ByVal status As String)
        My.Forms.MainForm.MainFormToolStripStatusLabel.Text = status
        ' Refresh repaints the form at once, so the new text shows even when the caller goes on to
        ' block the UI thread, as with TestServerConnection right after it.
        My.Forms.MainForm.Refresh()
    End Sub

    ''' <summary>
    ''' Does not run the backup itself: after the user confirms and the server answers, it writes 1
    ''' under the same key that RefreshLastBackupStatus and RefreshLastBackupDetails test. On Cancel
    ''' nothing is written and only the cursor is reset.
    ''' </summary>
    Public Sub ConfirmAndStartBackup()
        Dim rep As MsgBoxResult
        rep = MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAbABlAHoALQB2AG8AdQBzACAAbABhAG4AYwBlAHIAIAB1AG4AZQAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAIABpAG0AbQDpAGQAaQBhAHQAZQBtAGUAbgB0ACAAPwA="), MsgBoxStyle.OkCancel, StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))
        If (rep = MsgBoxResult.Ok) Then

            My.Forms.MainForm.Cursor = Cursors.WaitCursor
            SetStatusText(StringDecoder.DecodeBase64Unicode("VgDpAHIAaQBmAGkAYwBhAHQAaQBvAG4AIABkAGUAIABsAGEAIABjAG8AbgBuAGUAeABpAG8AbgAgAGEAdQAgAHMAZQByAHYAZQB1AHIALgAuAC4A"))
            ' Filled by TestServerConnection through its ByRef argument when the test fails; it is
            ' then shown both in a dialog and in the status bar.
            Dim errorMessage As String = ""
            If (LibraryIx.ServerInfos.TestServerConnection(errorMessage)) Then
                ' This flag is the request. Its key is the one checked in the ElseIf branch of
                ' RefreshLastBackupStatus.
                LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAUgBlAHEAdQBlAHMAdABlAGQA"), 1)
                ' Called right after the flag is written, so the status box switches to the
                ' requested-backup text without waiting for another refresh.
                RefreshLastBackupStatus()
                SetStatusText(StringDecoder.DecodeBase64Unicode("TABhACAAcwBhAHUAdgBlAGcAYQByAGQAZQAgAHYAYQAgAOoAdAByAGUAIABsAGEAbgBjAOkAZQAgAGUAbgAgAHQA4gBjAGgAZQAgAGQAZQAgAGYAbwBuAGQALAAgAHYAbwB1AHMAIABwAG8AdQB2AGUAegAgAGYAZQByAG0AZQByACAAYwBlAHQAdABlACAAZgBlAG4A6gB0AHIAZQA="))
            Else
                MsgBox(errorMessage, MsgBoxStyle.Critical)
                SetStatusText(errorMessage)
            End If

        End If

        ' Outside the If, so the arrow cursor comes back on every path: cancel, failed connection
        ' or success.
        My.Forms.MainForm.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Picks one of three texts in priority order. The in-progress flag wins, then the requested
    ''' flag, then the next scheduled date from ScheduleWindow. Example: in-progress = 0 and
    ''' requested = 1 gives the fixed requested-backup text. The scheduled date is computed only
    ''' when neither flag is 1.
    ''' </summary>
    Public Sub RefreshLastBackupStatus()
        ' The setting is compared to the number 1, and later code assigns settings to Text and to
        ' Checked. GetApplicationSetting's results therefore lean on Visual Basic's implicit
        ' conversions.
        If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) = 1 Then
            ' The progress message stored under its own key is appended to a fixed prefix.
            My.Forms.MainForm.LastBackupGlobalStatusTextBox.Text = StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQAZQAgAGUAbgAgAGMAbwB1AHIAcwAgADoAIAA=") & LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABNAGUAcwBzAGEAZwBlAA=="))
        ElseIf LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAUgBlAHEAdQBlAHMAdABlAGQA")) = 1 Then
            My.Forms.MainForm.LastBackupGlobalStatusTextBox.Text = StringDecoder.DecodeBase64Unicode("TABhACAAcwBhAHUAdgBlAGcAYQByAGQAZQAgAHYAYQAgAGQA6QBtAGEAcgByAGUAcgAgAGQAYQBuAHMAIABtAG8AaQBuAHMAIABkACcAdQBuAGUAIABtAGkAbgB1AHQAZQA=")
        Else
            Dim dateNextBackupStart As DateTime = ScheduleWindow.GetNextScheduledDate()
            ' Every date in this module is formatted with the same encoded pattern string, so
            ' changing the date display means changing each occurrence.
            My.Forms.MainForm.LastBackupGlobalStatusTextBox.Text = StringDecoder.DecodeBase64Unicode("UAByAG8AYwBoAGEAaQBuAGUAIABzAGEAdQB2AGUAZwBhAHIAZABlACAAcAByAOkAdgB1AGUAIAA=") & dateNextBackupStart.ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))
        End If
        ' A new NotificationManager is made on each refresh, and the notification box is rewritten
        ' after the status on every path.
        Dim notManager As New BackupIx.NotificationManager
        My.Forms.MainForm.NotificationTextBox.Text = notManager.GetActiveNotificationsString()
    End Sub

    ''' <summary>
    ''' Fills the last-backup, current-backup, next-backup and server panels from settings in one
    ''' pass. The method only reads settings and writes nothing back, so calling it repeatedly is
    ''' harmless.
    ''' </summary>
    Public Sub RefreshLastBackupDetails()
        Dim dateLastBackupStart As DateTime
        dateLastBackupStart = LibraryIx.SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABTAHQAYQByAHQA"))
        My.Forms.MainForm.LastBackupStartTextBox.Text = dateLastBackupStart.ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))
        Dim dateLastBackupEnd As DateTime
        dateLastBackupEnd = LibraryIx.SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABFAG4AZAA="))
        My.Forms.MainForm.LastBackupEndTextBox.Text = dateLastBackupEnd.ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))
        ' The duration comes from ScheduleWindow, not from the two dates shown above. Adding 0.5
        ' before Int rounds to the nearest minute: 12.4 minutes gives Int(12.9) = 12, and 12.5
        ' gives Int(13.0) = 13.
        My.Forms.MainForm.LastBackupDurationTextBox.Text = Int(ScheduleWindow.GetWindowDuration().TotalMinutes + 0.5) & StringDecoder.DecodeBase64Unicode("IABtAGkAbgB1AHQAZQBzAA==")
        My.Forms.MainForm.LastBackupFilesSentTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABGAGkAbABlAHMAUwBlAG4AdAA="))
        My.Forms.MainForm.LastBackupFilesSannedTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABGAGkAbABlAHMAUwBjAGEAbgBuAGUAZAA="))
        ' Byte counts are stored raw and turned into readable sizes only for display by
        ' Utilities.FormatFileSize.
        My.Forms.MainForm.LastBackupBytesSentTextBox.Text = LibraryIx.Utilities.FormatFileSize(LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABCAHkAdABlAHMAUwBlAG4AdAA=")))
        My.Forms.MainForm.LastBackupResultTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABSAGUAcwB1AGwAdAA="))

        ' "Not x = 1" parses as Not (x = 1), because comparison binds tighter than Not. The idle
        ' panel is shown when the status is 40 and the in-progress flag is not 1. The next branch
        ' does the same for 100, reading that flag with GetApplicationSetting rather than
        ' GetApplicationSettingDbl.
        If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABTAHQAYQB0AHUAcwA=")) = 40 And Not LibraryIx.SettingManager.GetApplicationSettingDbl(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) = 1 Then
            My.Forms.MainForm.CurrentBackupOffGroupBox.Visible = True
            My.Forms.MainForm.CurrentBackupGroupBox.Visible = False
        ElseIf LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABTAHQAYQB0AHUAcwA=")) = 100 And Not LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) = 1 Then
            My.Forms.MainForm.CurrentBackupOffGroupBox.Visible = True
            My.Forms.MainForm.CurrentBackupGroupBox.Visible = False
        Else
            My.Forms.MainForm.CurrentBackupOffGroupBox.Visible = False
            My.Forms.MainForm.CurrentBackupGroupBox.Visible = True

            Dim dateCurrentBackupStart As DateTime
            dateCurrentBackupStart = LibraryIx.SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABTAHQAYQByAHQA"))
            My.Forms.MainForm.CurrentBackupStartTextBox.Text = dateCurrentBackupStart.ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))
            My.Forms.MainForm.CurrentBackupFilesSentTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABGAGkAbABlAHMAUwBlAG4AdAA="))
            My.Forms.MainForm.CurrentBackupFilesScannedTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABGAGkAbABlAHMAUwBjAGEAbgBuAGUAZAA="))
            My.Forms.MainForm.CurrentBackupBytesSentTextBox.Text = LibraryIx.Utilities.FormatFileSize(LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABCAHkAdABlAHMAUwBlAG4AdAA=")))
        End If

        ' The same requested-flag test as in RefreshLastBackupStatus. While a request is pending,
        ' the next-backup box shows the fixed pending text instead of a scheduled date.
        If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAUgBlAHEAdQBlAHMAdABlAGQA")) = 1 Then
            My.Forms.MainForm.NextBackupTextBox.Text = StringDecoder.DecodeBase64Unicode("TABhACAAcwBhAHUAdgBlAGcAYQByAGQAZQAgAHYAYQAgAGQA6QBtAGEAcgByAGUAcgAgAGQAYQBuAHMAIABtAG8AaQBuAHMAIABkACcAdQBuAGUAIABtAGkAbgB1AHQAZQA=")
        Else
            Dim dateNextBackupStart As DateTime
            dateNextBackupStart = ScheduleWindow.GetNextScheduledDate()
            My.Forms.MainForm.NextBackupTextBox.Text = dateNextBackupStart.ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))
        End If

        ' Server volume and quota go through the same size formatter as the byte counts above.
        My.Forms.MainForm.ServerTotalFileVolumeTextBox.Text = LibraryIx.Utilities.FormatFileSize(LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAVABvAHQAYQBsAEYAaQBsAGUAVgBvAGwAdQBtAGUA")))
        My.Forms.MainForm.ServerQuotaTextBox.Text = LibraryIx.Utilities.FormatFileSize(LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAUQB1AG8AdABhAA==")))
        Dim dateServerExpirationDate As DateTime
        dateServerExpirationDate = LibraryIx.SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIARQB4AHAAaQByAGEAdABpAG8AbgBEAGEAdABlAA=="))
        My.Forms.MainForm.ServerExpirationDateTextBox.Text = dateServerExpirationDate.ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))
    End Sub

    ''' <summary>
    ''' Runs the connection test first and the upload test only when it succeeds. The measured speed
    ''' is stored only when the upload test passes.
    ''' </summary>
    Public Sub RunServerSpeedTest()
        Dim uploadSpeed As Double
        SetStatusText(StringDecoder.DecodeBase64Unicode("VABlAHMAdAAgAGQAZQAgAGwAYQAgAGMAbwBuAG4AZQB4AGkAbwBuAC4ALgAuAA=="))
        Dim errorMessage As String = ""
        If Not LibraryIx.ServerInfos.TestServerConnection(errorMessage) Then
            MsgBox(errorMessage, MsgBoxStyle.OkOnly)
            ' This early return skips the SetStatusText("") at the end, so the connection-test
            ' text stays in the status bar.
            Exit Sub
        End If

        SetStatusText(StringDecoder.DecodeBase64Unicode("VABlAHMAdAAgAGQAZQAgAGwAYQAgAHYAaQB0AGUAcwBzAGUAIABkAGUAIABjAG8AbgBuAGUAeABpAG8AbgAuAC4ALgA="))
        ' uploadSpeed is filled through the argument and is used only on the success branch.
        Dim speedTestPassed As Boolean = LibraryIx.ServerInfos.TestUploadSpeed(uploadSpeed)

        My.Forms.MainForm.Cursor = Cursors.Arrow
        If Not speedTestPassed Then
            MsgBox(StringDecoder.DecodeBase64Unicode("TABhACAAYwBvAG4AbgBlAHgAaQBvAG4AIABuACcAYQAgAHAAYQBzACAAcAB1ACAA6gB0AHIAZQAgAOkAdABhAGIAbABpAGUALgAgAFYAZQB1AGkAbABsAGUAegAgAHYA6QByAGkAZgBpAGUAcgAgAGwAZQAgAG4AbwBtACAAZAAnAHUAdABpAGwAaQBzAGEAdABlAHUAcgAgAGUAdAAgAG0AbwB0ACAAZABlACAAcABhAHMAcwBlACAAYQBpAG4AcwBpACAAcQB1AGUAIABsAGUAcwAgAHAAYQByAGEAbQDoAHQAcgBlAHMAIABkAHUAIABwAHIAbwB4AHkALgA="), MsgBoxStyle.OkOnly)
        Else
            Dim msg As String
            ' Shown value = Int(uploadSpeed * 10 / 1024). For example, an uploadSpeed of 2048
            ' gives Int(20480 / 1024) = 20, followed by the encoded unit suffix.
            msg = StringDecoder.DecodeBase64Unicode("TABhACAAYwBvAG4AbgBlAGMAdABpAG8AbgAgAGEAdgBlAGMAIABsAGUAIABzAGUAcgB2AGUAdQByACAAZgBvAG4AYwB0AGkAbwBuAG4AZQAuACAAVgBpAHQAZQBzAHMAZQAgAGQAZQAgAHQAcgBhAG4AcwBmAGUAcgB0ACAA") & Int(uploadSpeed * 10 / 1024) & StringDecoder.DecodeBase64Unicode("IABrAGIALwBzAA==")

            ' DefaultButton1 has the value 0, the same as OkOnly, so this box shows a single OK
            ' button.
            MsgBox(msg, MsgBoxStyle.DefaultButton1)
            ' The raw uploadSpeed is stored, not the scaled number shown to the user.
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("VQBwAGwAbwBhAGQAUwBwAGUAZQBkAA=="), uploadSpeed)
        End If

        SetStatusText("")
    End Sub

    ''' <summary>
    ''' Loads the account and proxy fields, then applies both enable rules in a fixed order.
    ''' </summary>
    Public Sub LoadUserCredentials()

        My.Forms.MainForm.UserNameTextBox.Text = LibraryIx.UserInfos.GetLocalUsername()
        ' The real password is never put into the control. A fixed mask stands in when any
        ' password is stored, and the box is left empty otherwise.
        If LibraryIx.UserInfos.GetLocalPassword().Length > 0 Then
            My.Forms.MainForm.PasswordTextBox.Text = StringDecoder.DecodeBase64Unicode("KgAqACoAKgAqACoAKgAqAA==")
        Else
            My.Forms.MainForm.PasswordTextBox.Text = ""
        End If

        ' The stored 1 or 0 is assigned straight to Checked through implicit conversion.
        ' SaveProxySettings writes exactly those two values.
        My.Forms.MainForm.UseIeParametersCheckBox.Checked = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAEkARQBQAGEAcgBhAG0AZQB0AGUAcgBzAA=="))
        My.Forms.MainForm.ProxyNeededCheckBox.Checked = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAA=="))
        My.Forms.MainForm.ProxyUsernameTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAHIAbgBhAG0AZQA="))
        My.Forms.MainForm.ProxyPasswordTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UARjIM4NmMD8SHRVKDFiVIBHSpHbVWGQXAJ="))
        My.Forms.MainForm.ProxyServerTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFMAZQByAHYAZQByAA=="))
        My.Forms.MainForm.ProxyDomainTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AEQAbwBtAGEAaQBuAA=="))
        My.Forms.MainForm.ProxyPortTextBox.Text = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAbwByAHQA"))

        ' Order matters: SetProxyControlsEnabledFromIe runs last and sets the same text boxes. Its
        ' result stands, so with the IE box unchecked every proxy field ends up enabled whatever
        ' ProxyNeeded holds.
        SetProxyFieldsEnabledFromProxyNeeded()
        SetProxyControlsEnabledFromIe()
    End Sub

    ''' <summary>
    ''' Mirror of the proxy part of LoadUserCredentials, using the same keys. Check boxes become
    ''' 1/0, and the text boxes are stored as typed, with the port as text.
    ''' </summary>
    Public Sub SaveProxySettings()
        If My.Forms.MainForm.UseIeParametersCheckBox.Checked Then
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAEkARQBQAGEAcgBhAG0AZQB0AGUAcgBzAA=="), 1)
        Else
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAEkARQBQAGEAcgBhAG0AZQB0AGUAcgBzAA=="), 0)
        End If

        If My.Forms.MainForm.ProxyNeededCheckBox.Checked Then
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAA=="), 1)
        Else

            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAA=="), 0)
        End If

        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAHIAbgBhAG0AZQA="), My.Forms.MainForm.ProxyUsernameTextBox.Text)
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UARjIM4NmMD8SHRVKDFiVIBHSpHbVWGQXAJ="), My.Forms.MainForm.ProxyPasswordTextBox.Text)
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFMAZQByAHYAZQByAA=="), My.Forms.MainForm.ProxyServerTextBox.Text)
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AEQAbwBtAGEAaQBuAA=="), My.Forms.MainForm.ProxyDomainTextBox.Text)
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAbwByAHQA"), My.Forms.MainForm.ProxyPortTextBox.Text)

    End Sub

    ''' <summary>
    ''' Toggles only the five proxy text boxes. It does not touch ProxyNeededCheckBox itself.
    ''' </summary>
    Public Sub SetProxyFieldsEnabledFromProxyNeeded()
        If My.Forms.MainForm.ProxyNeededCheckBox.Checked Then
            My.Forms.MainForm.ProxyUsernameTextBox.Enabled = True
            My.Forms.MainForm.ProxyPasswordTextBox.Enabled = True
            My.Forms.MainForm.ProxyServerTextBox.Enabled = True
            My.Forms.MainForm.ProxyDomainTextBox.Enabled = True
            My.Forms.MainForm.ProxyPortTextBox.Enabled = True
        Else
            My.Forms.MainForm.ProxyUsernameTextBox.Enabled = False
            My.Forms.MainForm.ProxyPasswordTextBox.Enabled = False
            My.Forms.MainForm.ProxyServerTextBox.Enabled = False
            My.Forms.MainForm.ProxyDomainTextBox.Enabled = False
            My.Forms.MainForm.ProxyPortTextBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the method above, this one also switches ProxyNeededCheckBox, so checking the IE
    ''' option locks the whole proxy group.
    ''' </summary>
    Public Sub SetProxyControlsEnabledFromIe()
        If My.Forms.MainForm.UseIeParametersCheckBox.Checked Then
            My.Forms.MainForm.ProxyNeededCheckBox.Enabled = False
            My.Forms.MainForm.ProxyUsernameTextBox.Enabled = False
            My.Forms.MainForm.ProxyPasswordTextBox.Enabled = False
            My.Forms.MainForm.ProxyServerTextBox.Enabled = False
            My.Forms.MainForm.ProxyDomainTextBox.Enabled = False
            My.Forms.MainForm.ProxyPortTextBox.Enabled = False
        Else
            My.Forms.MainForm.ProxyNeededCheckBox.Enabled = True
            My.Forms.MainForm.ProxyUsernameTextBox.Enabled = True
            My.Forms.MainForm.ProxyPasswordTextBox.Enabled = True
            My.Forms.MainForm.ProxyServerTextBox.Enabled = True
            My.Forms.MainForm.ProxyDomainTextBox.Enabled = True
            My.Forms.MainForm.ProxyPortTextBox.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of SaveAutomaticBackupSettings, using the same keys. The automatic and debug
    ''' flags are tested against 1, and the shutdown flag is assigned directly to Checked.
    ''' </summary>
    Public Sub LoadAutomaticBackupSettings()
        If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QQB1AHQAbwBtAGEAdABpAGMAQgBhAGMAawB1AHAA")) = 1 Then
            My.Forms.MainForm.AutomaticBackupCheckBox.Checked = True
        Else
            My.Forms.MainForm.AutomaticBackupCheckBox.Checked = False
        End If
        My.Forms.MainForm.StartTimePicker.Value = LibraryIx.SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA=="))
        ' OldBackupDelayTextBox exposes Value, so it holds a number, which is stored under its key
        ' unchanged.
        My.Forms.MainForm.OldBackupDelayTextBox.Value = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAHQAZQByAHYAYQBsAA=="))
        My.Forms.MainForm.ShutdownCheckBox.Checked = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBoAHUAdABkAG8AdwBuAEEAZgB0AGUAcgBCAGEAYwBrAHUAcAA="))

        ' As with the password, only a fixed mask is shown when a passphrase exists. The
        ' passphrase itself is never loaded into the form.
        If LibraryIx.UserInfos.GetLocalPassphrase().Length > 0 Then
            My.Forms.MainForm.PassphraseStatusTextBox.Text = StringDecoder.DecodeBase64Unicode("KgAqACoAKgAqACoAKgAqACoAKgAqACoAKgAqACoAKgA=")
        Else
            My.Forms.MainForm.PassphraseStatusTextBox.Text = ""
        End If
        If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("RABlAGIAdQBnAE0AbwBkAGUA")) = 1 Then
            My.Forms.MainForm.DebugModeCheckBox.Checked = True
        Else
            My.Forms.MainForm.DebugModeCheckBox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Each check box is written as 1 or 0, the values the load side compares with.
    ''' </summary>
    Public Sub SaveAutomaticBackupSettings()
        If My.Forms.MainForm.AutomaticBackupCheckBox.Checked Then
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("QQB1AHQAbwBtAGEAdABpAGMAQgBhAGMAawB1AHAA"), 1)
        Else
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("QQB1AHQAbwBtAGEAdABpAGMAQgBhAGMAawB1AHAA"), 0)
        End If

        ' The picker's full DateTime value is stored, and LoadAutomaticBackupSettings reads it
        ' back with GetApplicationSettingDate.
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA=="), My.Forms.MainForm.StartTimePicker.Value)
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAHQAZQByAHYAYQBsAA=="), My.Forms.MainForm.OldBackupDelayTextBox.Value)
        If My.Forms.MainForm.ShutdownCheckBox.Checked Then
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBoAHUAdABkAG8AdwBuAEEAZgB0AGUAcgBCAGEAYwBrAHUAcAA="), 1)
        Else
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UwBoAHUAdABkAG8AdwBuAEEAZgB0AGUAcgBCAGEAYwBrAHUAcAA="), 0)
        End If
        If My.Forms.MainForm.DebugModeCheckBox.Checked Then
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("RABlAGIAdQBnAE0AbwBkAGUA"), 1)
        Else
            LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("RABlAGIAdQBnAE0AbwBkAGUA"), 0)
        End If
    End Sub

    ''' <summary>
    ''' Only the start time and shutdown option follow the automatic check box.
    ''' OldBackupDelayTextBox and DebugModeCheckBox stay enabled either way.
    ''' </summary>
    Public Sub SetAutomaticBackupControlsEnabled()
        If My.Forms.MainForm.AutomaticBackupCheckBox.Checked Then
            My.Forms.MainForm.StartTimePicker.Enabled = True
            My.Forms.MainForm.ShutdownCheckBox.Enabled = True
        Else
            My.Forms.MainForm.StartTimePicker.Enabled = False
            My.Forms.MainForm.ShutdownCheckBox.Enabled = False
        End If
    End Sub

    Public Sub LoadDirectoryListGrid()
        ' Clearing first keeps a reload from appending a second copy of the list.
        My.Forms.MainForm.DirectoryListDataGridView.Rows.Clear()
        ' DirectoryListManager owns the stored list, and this grid is only a view of it until
        ' SaveDirectoryListFromGrid writes it back.
        Dim dm As New LibraryIx.DirectoryListManager
        Dim ls As Collections.ObjectModel.Collection(Of LibraryIx.DirectoryToBackup) = dm.GetDirectoryList()
        For Each de As LibraryIx.DirectoryToBackup In ls
            ' Boolean and Integer fields are turned into text by implicit conversion here, and
            ' CBool and CInt in SaveDirectoryListFromGrid turn that text back, so the two methods
            ' must stay in step.
            ' One cell per field, so a ';' in a folder name stays in its own cell.
            My.Forms.MainForm.DirectoryListDataGridView.Rows.Add(New String() {de.directoryName, de.includeSubDirectories, de.versions, de.encryption})
        Next
        ' Formatting runs after the rows are added and assumes the grid already has at least four
        ' columns.
        FormatDirectoryListGrid(My.Forms.MainForm.DirectoryListDataGridView)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole list from the grid in row order and hands it to
    ''' SaveDirectoryListFromGrid's manager in one call, replacing what was stored. An empty grid
    ''' saves an empty collection. Cells are read by position: 0 name, 1 subdirectories, 2 versions,
    ''' 3 encryption.
    ''' </summary>
    Public Sub SaveDirectoryListFromGrid()
        Dim ls As New Collections.ObjectModel.Collection(Of LibraryIx.DirectoryToBackup)
        For Each de As DataGridViewRow In My.Forms.MainForm.DirectoryListDataGridView.Rows
            Dim dm As New LibraryIx.DirectoryToBackup
            dm.directoryName = CStr(de.Cells(0).Value)
            ' The conversion turns the "True"/"False" text written by LoadDirectoryListGrid back
            ' into Boolean. A Nothing cell converts to False here and to 0 in the CInt below.
            dm.includeSubDirectories = CBool(de.Cells(1).Value)
            dm.versions = CInt(de.Cells(2).Value)
            ' Column 3 is hidden by FormatDirectoryListGrid but still holds its value, so the
            ' encryption flag round-trips unchanged.
            dm.encryption = CBool(de.Cells(3).Value)
            ls.Add(dm)
        Next
        Dim dms As New LibraryIx.DirectoryListManager
        dms.SaveDirectoryList(ls)
    End Sub

    ''' <summary>
    ''' Users cannot add, delete or edit rows here. The list changes only through code such as
    ''' ConfirmRemoveSelectedDirectory followed by a save.
    ''' </summary>
    Private Sub FormatDirectoryListGrid(ByVal dgw As DataGridView)
        dgw.ReadOnly = True
        dgw.MultiSelect = False
        dgw.AllowUserToAddRows = False
        dgw.AllowUserToDeleteRows = False
        dgw.AllowUserToResizeColumns = True
        dgw.RowHeadersVisible = False
        ' Header height is fixed at 31 pixels, matching FormatExclusionListGrid.
        dgw.ColumnHeadersHeight = 31
        dgw.CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        dgw.AllowUserToResizeRows = False
        dgw.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

        Dim dataGridViewCellStyle1 As New System.Windows.Forms.DataGridViewCellStyle()
        ' Both the header style and the cell style use the same encoded font name at size 8.
        dataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("VgBlAHIAZABhAG4AYQA="), 8.0!, System.Drawing.FontStyle.Regular)
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        dgw.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Dim dataGridViewCellStyle2 As New System.Windows.Forms.DataGridViewCellStyle()
        dataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("VgBlAHIAZABhAG4AYQA="), 8.0!, System.Drawing.FontStyle.Regular)
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        dgw.DefaultCellStyle = dataGridViewCellStyle2

        dgw.Columns(0).HeaderText = StringDecoder.DecodeBase64Unicode("UgDpAHAAZQByAHQAbwBpAHIAZQA=")
        dgw.Columns(0).Width = 300
        dgw.Columns(0).ReadOnly = True
        ' With Fill mode, column 0 takes the width left over by the others, so the 300 set above
        ' acts only as a starting value.
        dgw.Columns(0).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        dgw.Columns(0).ToolTipText = StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkAHUAIAByAOkAcABlAHIAdABvAGkAcgBlAA==")

        dgw.Columns(1).HeaderText = StringDecoder.DecodeBase64Unicode("SQBuAGMAbAB1AHIAZQAgAHMAbwB1AHMALQByAOkAcABlAHIAdABvAGkAcgBlAHMA")
        dgw.Columns(1).Width = 120
        dgw.Columns(1).ToolTipText = StringDecoder.DecodeBase64Unicode("QwBvAGMAaABlAHIAIABjAGUAdAB0AGUAIABjAGEAcwBlACAAcwBpACAAbABhACAAcwBhAHUAdgBlAGcAYQByAGQAZQAgAGQAbwBpAHQAIADpAGcAYQBsAGUAbQBlAG4AdAAgAGkAbgBjAGwAdQByAGUAIABsAGUAcwAgAHMAbwB1AHMALQByAOkAcABlAHIAdABvAGkAcgBlAHMA")

        dgw.Columns(2).HeaderText = StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBzAA==")
        dgw.Columns(2).Width = 80
        dgw.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgw.Columns(2).ToolTipText = StringDecoder.DecodeBase64Unicode("TgBvAG0AYgByAGUAIABkAGUAIAB2AGUAcgBzAGkAbwBuAHMAIADgACAAYwBvAG4AcwBlAHIAdgBlAHIAIABwAG8AdQByACAAbABlAHMAIABzAGEAdQB2AGUAZwBhAHIAZABlAHMAIABkAGUAcwAgAGYAaQBjAGgAaQBlAHIAcwAgAGQAdQAgAHIA6QBwAGUAcgB0AG8AaQByAGUA")

        ' The column is hidden but kept, because SaveDirectoryListFromGrid reads Cells(3) by
        ' index.
        dgw.Columns(3).Visible = False
        dgw.Columns(3).HeaderText = StringDecoder.DecodeBase64Unicode("QwByAHkAcAB0AGEAZwBlAA==")
        dgw.Columns(3).Width = 80
        dgw.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgw.Columns(3).ToolTipText = StringDecoder.DecodeBase64Unicode("QwBvAGMAaABlAHIAIABjAGUAdAB0AGUAIABjAGEAcwBlACAAcwBpACAAbABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABkAHUAIAByAOkAcABlAHIAdABvAGkAcgBlACAAZABvAGkAdgBlAG4AdAAgAOoAdAByAGUAIABjAHIAeQBwAHQA6QBzACAAcABvAHUAcgAgAGwAYQAgAHMAYQB1AHYAZQBnAGEAcgBkAGUA")

    End Sub

    ''' <summary>
    ''' Removes the row only from the grid. The stored list changes when SaveDirectoryListFromGrid
    ''' runs later. CurrentRow must not be Nothing when this is called.
    ''' </summary>
    Public Sub ConfirmRemoveSelectedDirectory()
        Dim rep As MsgBoxResult
        ' The directory name is read by column name, while the save code uses index 0. Both must
        ' refer to the same column.
        rep = MsgBox(StringDecoder.DecodeBase64Unicode("QQBUAFQARQBOAFQASQBPAE4AIAA6ACAAcwBpACAAdgBvAHUAcwAgAHMAdQBwAHAAcgBpAG0AZQB6ACAAbABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAsACAAbABlAHMAIABuAG8AdQB2AGUAbABsAGUAcwAgAG0AbwBkAGkAZgBpAGMAYQB0AGkAbwBuAHMAIABkAGUAIABjAGUAIAByAOkAcABlAHIAdABvAGkAcgBlACAAbgBlACAAcwBlAHIAbwBuAHQAIABwAGwAdQBzACAAcwBhAHUAdgBlAGcAYQByAGQA6QBlAHMALgAgAEwAZQAgAGYAaQBjAGgAaQBlAHIAcwAgAGQA6QBqAOAAIABzAGEAdQB2AGUAZwBhAHIAZADpAGUAcwAgAG4AZQAgAHMAbwBuAHQAIABwAGEAcwAgAHMAdQBwAHAAcgBpAG0A6QBzAC4AIAANAA0AUABvAHUAcgAgAGMAbwBuAGYAaQByAG0AZQByACAAbABhACAAcwB1AHAAcAByAGUAcwBzAGkAbwBuACAAZAB1ACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA0ADQA=") & My.Forms.MainForm.DirectoryListDataGridView.CurrentRow.Cells(StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATgBhAG0AZQA=")).Value & ControlChars.Cr & ControlChars.Cr & StringDecoder.DecodeBase64Unicode("YwBsAGkAcQB1AGUAegAgAHMAdQByACAATwBLAC4A"), MsgBoxStyle.OkCancel, StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))

        If (rep = MsgBoxResult.Ok) Then
            My.Forms.MainForm.DirectoryListDataGridView.Rows.Remove(My.Forms.MainForm.DirectoryListDataGridView.CurrentRow)
        End If
    End Sub

    ''' <summary>
    ''' Linear scan that returns True at the first row whose named cell equals directoryName. An
    ''' empty grid returns False. It compares the cell's Object value with the string through
    ''' late-bound equality.
    ''' </summary>
    Public Function ContainsDirectoryName(ByVal dgw As DataGridView, ByVal directoryName As String) As Boolean
        For Each dgwRow As DataGridViewRow In dgw.Rows
            If dgwRow.Cells(StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATgBhAG0AZQA=")).Value = directoryName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The stored value is one string. '#' separates rows and ';' separates the cells of a row, as
    ''' SaveExclusionListFromGrid writes them. Example: "log;Logs#tmp;Temp#" splits into "log;Logs",
    ''' "tmp;Temp" and a trailing empty piece.
    ''' </summary>
    Public Sub LoadExclusionList()
        My.Forms.MainForm.ExclusionListDataGridView.Rows.Clear()
        Dim entries() As String
        Dim exclu As String = LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATABpAHMAdAA="))
        entries = exclu.Split(CType("#", Char))
        For Each elem As String In entries
            ' Empty pieces, such as a trailing '#', are dropped.
            If elem.Length > 0 Then
                ' Each piece becomes the cell values of one row, so "log;Logs" fills the extension
                ' and description columns. A description containing ';' would spread into an extra
                ' value.
                My.Forms.MainForm.ExclusionListDataGridView.Rows.Add(elem.Split(";"c))
            End If
        Next
        ' Formatting assumes at least two columns exist once the rows are in.
        FormatExclusionListGrid(My.Forms.MainForm.ExclusionListDataGridView)
    End Sub

    ''' <summary>
    ''' Counterpart of LoadExclusionList: each row is written as "extension;description#".
    ''' </summary>
    Public Sub SaveExclusionListFromGrid()
        Dim exclu As String = ""
        For Each dgwRow As DataGridViewRow In My.Forms.MainForm.ExclusionListDataGridView.Rows
            ' Every row, the last included, ends with the row separator, which is why the load
            ' side must skip the empty trailing piece. An empty grid stores an empty string, which
            ' loads back as no rows.
            exclu &= dgwRow.Cells(0).Value & StringDecoder.DecodeBase64Unicode("OwA=") & dgwRow.Cells(1).Value & StringDecoder.DecodeBase64Unicode("IwA=")
        Next
        LibraryIx.SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATABpAHMAdAA="), exclu)
    End Sub

    ''' <summary>
    ''' Same grid setup as FormatDirectoryListGrid, but with two columns. The description column
    ''' fills the remaining width.
    ''' </summary>
    Private Sub FormatExclusionListGrid(ByVal dgw As DataGridView)
        dgw.ReadOnly = True
        dgw.MultiSelect = False
        dgw.AllowUserToAddRows = False
        dgw.AllowUserToDeleteRows = False
        dgw.AllowUserToResizeColumns = True
        dgw.RowHeadersVisible = False
        dgw.ColumnHeadersHeight = 31
        dgw.CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        dgw.AllowUserToResizeRows = False
        dgw.BorderStyle = Windows.Forms.BorderStyle.FixedSingle

        Dim dataGridViewCellStyle1 As New System.Windows.Forms.DataGridViewCellStyle()
        dataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("VgBlAHIAZABhAG4AYQA="), 8.0!, System.Drawing.FontStyle.Regular)
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        dataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        dgw.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1
        Dim dataGridViewCellStyle2 As New System.Windows.Forms.DataGridViewCellStyle()
        dataGridViewCellStyle2.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("VgBlAHIAZABhAG4AYQA="), 8.0!, System.Drawing.FontStyle.Regular)
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
        dgw.DefaultCellStyle = dataGridViewCellStyle2

        dgw.Columns(0).HeaderText = StringDecoder.DecodeBase64Unicode("RQB4AHQAZQBuAHMAaQBvAG4A")
        dgw.Columns(0).Width = 100
        dgw.Columns(0).ReadOnly = True
        dgw.Columns(0).ToolTipText = StringDecoder.DecodeBase64Unicode("RQB4AHQAZQBuAHMAaQBvAG4AIABkAGUAcwAgAGYAaQBjAGgAaQBlAHIAcwAgAOAAIABlAHgAYwBsAHUAcgBlAC4AIABFAHgAZQBtAHAAbABlACAAOgAgAFUAdABpAGwAaQB0AGkAZQBzAC4ATABvAGcALAAgAFQATQBQACwAIAAuAC4ALgAiAA==")

        dgw.Columns(1).HeaderText = StringDecoder.DecodeBase64Unicode("RABlAHMAYwByAGkAcAB0AGkAbwBuAA==")
        dgw.Columns(1).Width = 300
        dgw.Columns(1).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        dgw.Columns(1).ToolTipText = StringDecoder.DecodeBase64Unicode("RABlAHMAYwByAGkAcAB0AGkAbwBuACAAZABlACAAbAAnAGUAeAB0AGUAbgBzAGkAbwBuAC4AIABWAG8AdQBzACAAcABvAHUAdgBlAHoAIABzAGEAaQBzAGkAcgAgAHUAbgBlACAAZABlAHMAYwByAGkAdABpAG8AbgAgAHMAaQAgAHYAbwB1AHMAIABsAGUAIABzAG8AdQBoAGEAaQB0AGUAegAuAA==")

    End Sub

    ''' <summary>
    ''' Same confirm-then-remove pattern as ConfirmRemoveSelectedDirectory. Only the grid changes,
    ''' and a current row is required.
    ''' </summary>
    Public Sub ConfirmRemoveSelectedExclusion()
        Dim rep As MsgBoxResult
        ' The extension name is looked up by column name, the same name ContainsExclusionName
        ' uses.
        rep = MsgBox(StringDecoder.DecodeBase64Unicode("TABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABwAG8AcgB0AGEAbgB0ACAAYwBlAHQAdABlACAAZQB4AHQAZQBuAHMAaQBvAG4AIABzAGUAcgBvAG4AdAAgAGQAZQAgAG4AbwB1AHYAZQBhAHUAIABzAGEAdQB2AGUAZwBhAHIAZADpAHMALgANAA0AUABvAHUAcgAgAGMAbwBuAGYAaQByAG0AZQByACAAbABhACAAcwB1AHAAcAByAGUAcwBzAGkAbwBuACAAZABlACAAbAAnAGUAeAB0AGUAbgBzAGkAbwBuACAADQANAA==") & My.Forms.MainForm.ExclusionListDataGridView.CurrentRow.Cells(StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATgBhAG0AZQA=")).Value & ControlChars.Cr & ControlChars.Cr & StringDecoder.DecodeBase64Unicode("YwBsAGkAcQB1AGUAegAgAHMAdQByACAATwBLAC4A"), MsgBoxStyle.OkCancel, StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))

        If (rep = MsgBoxResult.Ok) Then
            My.Forms.MainForm.ExclusionListDataGridView.Rows.Remove(My.Forms.MainForm.ExclusionListDataGridView.CurrentRow)
        End If
    End Sub

    ''' <summary>
    ''' Same scan as ContainsDirectoryName, keyed on the exclusion column name, returning at the
    ''' first match.
    ''' </summary>
    Public Function ContainsExclusionName(ByVal dgw As DataGridView, ByVal exclusionName As String) As Boolean
        For Each dgwRow As DataGridViewRow In dgw.Rows
            If dgwRow.Cells(StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATgBhAG0AZQA=")).Value = exclusionName Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' A new LogManager is created per load, and ReadLogFile is called until it returns Nothing.
    ''' Each non-Nothing result becomes one single-cell row. Any exception ends the load with a
    ''' dialog, keeping whatever rows were already added.
    ''' </summary>
    Public Sub LoadLogFileIntoGrid(ByVal dgw As DataGridView)
        Try
            My.Forms.MainForm.Cursor = Cursors.WaitCursor
            dgw.Rows.Clear()
            Dim lg As New LibraryIx.LogManager
            Dim log As String
            Do
                log = lg.ReadLogFile()
                If Not log Is Nothing Then
                    dgw.Rows.Add(New Object() {log})
                End If
            Loop While Not log Is Nothing
            ' Formatting is skipped when reading fails, because the exception jumps straight to
            ' the Catch.
            FormatLogGrid(dgw)
        Catch ex As Exception
            MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAGwAaQByAGUAIABsAGUAIABmAGkAYwBoAGkAZQByACAAagBvAHUAcgBuAGEAbAAgADoAIAA=") & ex.Message)
        Finally
            ' Finally restores the arrow cursor whether the read succeeded or threw.
            My.Forms.MainForm.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Log rows get no headers, borders or row headers, and the single column fills the width. Both
    ''' scroll bars stay available for long lines.
    ''' </summary>
    Private Sub FormatLogGrid(ByVal dgw As DataGridView)
        dgw.MultiSelect = False
        dgw.AllowUserToAddRows = False
        dgw.AllowUserToDeleteRows = False
        dgw.AllowUserToResizeColumns = True
        dgw.RowHeadersVisible = False
        dgw.ColumnHeadersVisible = False
        dgw.CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.None
        dgw.AllowUserToResizeRows = False
        dgw.BorderStyle = Windows.Forms.BorderStyle.None
        dgw.ReadOnly = True
        dgw.ScrollBars = Windows.Forms.ScrollBars.Both

        Dim dataGridViewCellStyle1 As New System.Windows.Forms.DataGridViewCellStyle()
        dataGridViewCellStyle1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("VgBlAHIAZABhAG4AYQA="), 8.0!, System.Drawing.FontStyle.Regular)
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGray
        dgw.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1

        dgw.Columns(0).ReadOnly = True
        dgw.Columns(0).AutoSizeMode = Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    End Sub

    ''' <summary>
    ''' Prompts once and returns True only when the text equals the stored local password. Any
    ''' exception returns False. InputBox returns an empty string on Cancel, which matches only when
    ''' the stored password is empty.
    ''' </summary>
    Public Function PromptAndVerifyPassword() As Boolean
        Try
            Dim prompt As String = StringDecoder.DecodeBase64Unicode("VgBlAHUAaQBsAGwAZQB6ACAAcwBhAGkAcwBpAHIAIAB2AG8AdAByAGUAIABtAG8AdAAgAGQAZQAgAHAAYQBzAHMAZQAgAHAAbwB1AHIAIABjAG8AbgB0AGkAbgB1AGUAcgAgADoA")
            Dim password As String = InputBox(prompt, StringDecoder.DecodeBase64Unicode("TQBvAHQAIABkAGUAIABwAGEAcwBzAGUA"))
            If (password = LibraryIx.UserInfos.GetLocalPassword) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True and sets newPath only when the user confirms. On Cancel or an exception newPath
    ''' keeps its incoming value and the result is False.
    ''' </summary>
    Public Function BrowseForFolder(ByVal message As String, ByVal path As String, ByRef newPath As String) As Boolean
        Try
            Dim folderDialog As New FolderBrowserDialog
            folderDialog.Description = message
            folderDialog.ShowNewFolderButton = True
            ' Browsing is rooted at the desktop, and path preselects the starting folder.
            folderDialog.RootFolder = Environment.SpecialFolder.Desktop
            folderDialog.SelectedPath = path
            Dim rep As DialogResult = folderDialog.ShowDialog()
            If (rep = Windows.Forms.DialogResult.OK) Then
                newPath = folderDialog.SelectedPath
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
End Namespace
