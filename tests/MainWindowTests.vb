Imports ConfigurationViews
Imports App.Scheduling
Imports InputValidation
Imports LibraryIx

' The main window's jobs through SettingsBinder and the forms as MainForm joins them,
' against the server stand-in (TestSupport's account).
Public Class MainWindowTests
    ''' <summary>
    ''' Folder that TestSupport.Prepare returns for this test. The log test writes BackupIx.log into
    ''' it so that LoadLogFileIntoGrid finds the file there.
    ''' </summary>
    Private ReadOnly appDir As String

    ''' <summary>
    ''' xUnit builds a new instance for each test. Every test therefore starts from Prepare's state,
    ''' with configuration marked complete and no backup requested. The tests that check the request
    ''' flag rely on it being "0" here.
    ''' </summary>
    Public Sub New()
        appDir = TestSupport.Prepare()
        SettingManager.SetApplicationSetting("BackupConfigurationComplete", "1")
        SettingManager.SetApplicationSetting("BackupRequested", "0")
    End Sub

    ''' <summary>
    ''' Returns the My.Forms default MainForm. The same instance comes back on every call until the
    ''' property is set to Nothing. The next call after that builds a new window, which loads its
    ''' settings again.
    ''' </summary>
    Private Shared Function Main() As BackupIx.MainForm
        Return Global.My.MyProject.Forms.MainForm
    End Function

    ' Answers the next message box from a timer that runs inside its modal loop; the timer is
    ' stopped once it has answered one.
    Friend Shared Function AnswerNextMsgBox(ByVal answer As DialogResult) As Timer
        ' With a single answer, AnswerDialogs stops its timer after the first modal window. A
        ' caller that finds Enabled False afterwards therefore knows the box really came up.
        Return AnswerDialogs(answer)
    End Function

    ' Answers the modal windows that come up in turn, one answer each: a DialogResult closes the
    ' window with it, a text is typed in its text box (if any) and accepted.
    Friend Shared Function AnswerDialogs(ParamArray answers As Object()) As Timer
        ' The answered list keeps every form already handled. A window still open on the next 200
        ' ms tick is skipped, and answered.Count gives the index of the next answer to use.
        Dim t As New Timer With {.Interval = 200}, answered As New List(Of Form)
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso Not answered.Contains(f) Then
                                       ' The n-th modal window gets answers(n-1). For example,
                                       ' AnswerDialogs("99999999999", OK, Cancel) types the number
                                       ' into the first window, presses OK on the second and
                                       ' cancels the third.
                                       Dim answer As Object = answers(answered.Count)
                                       answered.Add(f)
                                       ' The timer stops as soon as the last answer is taken, so
                                       ' no index past the array is ever read. Enabled turns False
                                       ' only once every expected window has appeared, and the
                                       ' tests assert on that.
                                       If answered.Count = answers.Length Then t.Stop()
                                       If TypeOf answer Is DialogResult Then
                                           ' Setting DialogResult on a modal form closes it and
                                           ' makes its ShowDialog return that value.
                                           f.DialogResult = answer
                                       Else
                                           ' Only text boxes placed directly on the form are
                                           ' filled. The form's AcceptButton then submits it, so a
                                           ' text answer needs a form that has an accept button.
                                           For Each box As TextBox In f.Controls.OfType(Of TextBox)()
                                               box.Text = answer
                                           Next
                                           CType(f.AcceptButton, Button).PerformClick()
                                       End If
                                       ' At most one window is answered per tick, so the answers
                                       ' are used in the order in which the windows came up.
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        ' The caller keeps the timer to check Enabled afterwards. It may Stop the timer itself if
        ' fewer windows than answers appeared.
        Return t
    End Function

    <Fact>
    Public Sub StatusAndNotificationsAreShown()
        ' With the request flag at 1, both refreshes show the requested state. The notification
        ' box must match the text of a freshly built NotificationManager.
        SettingManager.SetApplicationSetting("BackupRequested", "1")
        SettingsBinder.RefreshLastBackupStatus()
        SettingsBinder.RefreshLastBackupDetails()
        ' Both fields show the same "backup requested" text while the request flag is 1.
        Assert.Equal(Main.NextBackupTextBox.Text, Main.LastBackupGlobalStatusTextBox.Text)
        Assert.Equal(New BackupIx.NotificationManager().GetActiveNotificationsString(), Main.NotificationTextBox.Text)
    End Sub

    <Fact>
    Public Sub ProxySettingsAreSavedReloadedAndEnabledByTheCheckBoxes()
        ' With IE parameters off, the proxy check box controls the proxy fields, so the save below
        ' stores the typed server and password.
        Main.UseIeParametersCheckBox.Checked = False
        Main.ProxyNeededCheckBox.Checked = True
        Main.ProxyServerTextBox.Text = "proxy.test"
        Main.ProxyPasswordTextBox.Text = "secret"
        ' Only the state at this point is stored. The clearing that follows happens on screen
        ' only, so a reload must bring back "secret" and the checked box.
        SettingsBinder.SaveProxySettings()
        Main.ProxyPasswordTextBox.Text = ""
        Main.ProxyNeededCheckBox.Checked = False
        ' Unchecking ProxyNeeded disables the server field at once, without any save.
        Assert.False(Main.ProxyServerTextBox.Enabled)
        Try
            ' The password is stored under the key "ProxyPassWord", with that exact casing.
            Assert.Equal("secret", SettingManager.GetApplicationSetting("ProxyPassWord"))
            SettingsBinder.LoadUserCredentials()
            Assert.Equal("secret", Main.ProxyPasswordTextBox.Text)
            Assert.True(Main.ProxyNeededCheckBox.Checked)
            Assert.True(Main.ProxyServerTextBox.Enabled)
            Assert.Equal(TestSupport.User, Main.UserNameTextBox.Text)
            ' Once IE parameters are in use, both the proxy check box and the server field are
            ' disabled, whatever ProxyNeeded holds.
            Main.UseIeParametersCheckBox.Checked = True
            Assert.False(Main.ProxyNeededCheckBox.Enabled)
            Assert.False(Main.ProxyServerTextBox.Enabled)
        Finally
            ' Resets the stored proxy flag even when an assertion fails, so the proxy setting
            ' saved above does not stay stored after the test ends.
            SettingManager.SetApplicationSetting("ProxyNeeded", "0")
        End Try
    End Sub

    <Fact>
    Public Sub BackupButtonTestsTheConnectionAsksAndRequestsABackup()
        ' The status is refreshed first, so the text captured before the click is the scheduled
        ' one that the request must replace.
        SettingsBinder.RefreshLastBackupStatus()
        Dim scheduled As String = Main.LastBackupGlobalStatusTextBox.Text
        ' The click tests the connection and shows one message box. The timer answers it, and by
        ' being stopped afterwards proves that the box appeared.
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        Main.BackupButton.PerformClick()
        Assert.False(box.Enabled)
        ' The request is stored as "1", and both the status field and the status bar change to
        ' show it.
        Assert.Equal("1", SettingManager.GetApplicationSetting("BackupRequested"))
        Assert.NotEqual(scheduled, Main.LastBackupGlobalStatusTextBox.Text)
        Assert.NotEqual("", Main.MainFormToolStripStatusLabel.Text)
    End Sub

    <Fact>
    Public Sub NoBackupIsRequestedWhileTheServerRefusesTheAccount()
        ' A wrong local password makes the server refuse the account. The click still shows one
        ' message box but leaves the request flag at the "0" set by the constructor.
        UserInfos.SetLocalPassword("wrong")
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        Main.BackupButton.PerformClick()
        Assert.False(box.Enabled)
        Assert.Equal("0", SettingManager.GetApplicationSetting("BackupRequested"))
    End Sub

    <Fact>
    Public Sub SpeedTestStoresTheMeasuredSpeed()
        ' The speed test ends with one message box and stores a positive UploadSpeed, read back as
        ' a Double.
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        SettingsBinder.RunServerSpeedTest()
        Assert.False(box.Enabled)
        Assert.True(SettingManager.GetApplicationSettingDbl("UploadSpeed") > 0)
    End Sub

    <Fact>
    Public Sub UsernameIsChangedOnlyWhenTheServerAcceptsIt()
        ' A different local name is set first, so the change made by the form can be seen.
        UserInfos.SetLocalUsername("someoneelse")
        Dim form As BackupIx.ChangeUsernameForm = Global.My.MyProject.Forms.ChangeUsernameForm
        form.Show()
        form.UsernameTextBox.Text = TestSupport.User
        ' With a wrong password the server refuses: one message box appears and the local name
        ' stays unchanged.
        form.PasswordTextBox.Text = "wrong"
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        form.ModifyButton.PerformClick()
        Assert.False(box.Enabled)
        Assert.Equal("someoneelse", UserInfos.GetLocalUsername())
        ' No timer is armed for this click, so the accepted change is expected to finish without
        ' any modal window. It updates both the stored name and the main window's field.
        form.PasswordTextBox.Text = TestSupport.Pass
        form.ModifyButton.PerformClick()
        Assert.Equal(TestSupport.User, UserInfos.GetLocalUsername())
        Assert.Equal(TestSupport.User, Main.UserNameTextBox.Text)
    End Sub

    <Fact>
    Public Sub PasswordIsChangedOnTheServerThenLocally()
        ' The default form instance is shown so that its controls behave as they do on screen.
        Dim form As BackupIx.ChangePasswordForm = Global.My.MyProject.Forms.ChangePasswordForm
        form.Show()
        form.OldPasswordTextBox.Text = TestSupport.Pass
        form.NewPasswordTextBox.Text = "newpass1"
        form.ConfirmPasswordTextBox.Text = "newpass1"
        Try
            ' The form changes the password on the server first and then locally, and both results
            ' are checked.
            form.ModifyButton.PerformClick()
            Assert.Equal("newpass1", UserInfos.GetLocalPassword())
            Assert.Equal(WebServices.ServerCheckUserReturnCode.Ok, WebServices.ServerCheckUser(TestSupport.User, "newpass1", ""))
        Finally
            ' Sets the server password back to TestSupport.Pass even when an assertion fails, so
            ' other tests' server calls with that password keep working.
            WebServices.ServerChangePassword(TestSupport.User, "newpass1", TestSupport.Pass)
        End Try
    End Sub

    <Fact>
    Public Sub PassphraseIsRegisteredOnTheServerThenStored()
        ' The key is exactly passPhraseLength characters long. The "short" value below is refused,
        ' which shows that the form checks the length.
        Dim key As New String("k"c, UserInfos.passPhraseLength)
        ' The passphrase held before the test is put back in Finally, whatever the asserts do.
        Dim before As String = UserInfos.GetLocalPassphrase()
        Try
            ' Cleared first, so the test can see the refused attempt leave it empty and the
            ' accepted one set it.
            UserInfos.SetLocalPassphrase("")
            Dim form As BackupIx.ChangePassphraseForm = Global.My.MyProject.Forms.ChangePassphraseForm
            form.Show()
            form.NewPassphraseTextBox.Text = "short"
            Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
            form.ModifyButton.PerformClick()
            Assert.False(box.Enabled)
            Assert.Equal("", UserInfos.GetLocalPassphrase())
            form.NewPassphraseTextBox.Text = key
            form.ModifyButton.PerformClick()
            Assert.Equal(key, UserInfos.GetLocalPassphrase())
            Assert.NotEqual("", Main.PassphraseStatusTextBox.Text)
            ' The server now holds this computer's name encrypted with the key, as the restore checks it.
            Dim encrypted As String = Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(key, Utilities.string2byte(Environment.MachineName)))
            ' Same encoding as RestoreTests' setup: the machine name as bytes, encrypted with the
            ' key, then written as hex.
            Assert.Equal(WebServices.ServerCheckPassphraseReturnCode.Ok, WebServices.ServerCheckPassphrase(TestSupport.User, TestSupport.Pass, Environment.MachineName, encrypted))
        Finally
            UserInfos.SetLocalPassphrase(before)
        End Try
    End Sub

    <Fact>
    Public Sub ScheduleIsSavedAndReloaded()
        ' Values are set on the controls, saved, then overwritten and reloaded. Only the stored
        ' values can bring them back.
        Main.AutomaticBackupCheckBox.Checked = True
        Main.StartTimePicker.Value = New DateTime(2001, 1, 10, 21, 45, 0)
        Main.OldBackupDelayTextBox.Value = 7
        Main.ShutdownCheckBox.Checked = True
        SettingsBinder.SaveAutomaticBackupSettings()
        Main.AutomaticBackupCheckBox.Checked = False
        ' Unchecking automatic backup disables the time picker immediately.
        Assert.False(Main.StartTimePicker.Enabled)
        Main.OldBackupDelayTextBox.Value = 1
        Main.ShutdownCheckBox.Checked = False
        SettingsBinder.LoadAutomaticBackupSettings()
        Assert.True(Main.AutomaticBackupCheckBox.Checked)
        Assert.True(Main.StartTimePicker.Enabled)
        ' Only the time of day is compared; the picker's date part is not checked.
        Assert.Equal("21:45", Main.StartTimePicker.Value.ToString("HH:mm"))
        ' The delay control holds a Decimal, hence 7D.
        Assert.Equal(7D, Main.OldBackupDelayTextBox.Value)
        Assert.True(Main.ShutdownCheckBox.Checked)
    End Sub

    <Fact>
    Public Sub ScheduleEditsStayAcrossFocusMovesAndAreSavedWhenTheTabIsLeft()
        ' Both settings are stored off before a new MainForm is built, so its first load starts
        ' with automatic backup off.
        SettingManager.SetApplicationSetting("AutomaticBackup", "0")
        SettingManager.SetApplicationSetting("ShutdownAfterBackup", "0")
        ' Dropping the default instance makes Main() build and load a new window.
        Global.My.MyProject.Forms.MainForm = Nothing
        Dim form As BackupIx.MainForm = Main()
        form.Show()
        form.MainTabs.SelectedTab = form.SchedulerTab
        ' Automatic backup off: the schedule controls follow the box from the first load
        Assert.False(form.StartTimePicker.Enabled)
        form.AutomaticBackupCheckBox.Checked = True
        form.StartTimePicker.Value = New DateTime(2001, 1, 10, 7, 45, 0)
        ' Moving focus between the tab's controls must not undo the edits. DoEvents lets the
        ' queued focus and validation messages run before the values are read.
        form.DebugModeCheckBox.Focus()
        form.ShutdownCheckBox.Focus()
        form.ShutdownCheckBox.Checked = True
        form.DebugModeCheckBox.Focus()
        Application.DoEvents()
        Assert.Equal("07:45", form.StartTimePicker.Value.ToString("HH:mm"))
        Assert.True(form.ShutdownCheckBox.Checked)
        ' Leaving the scheduler tab writes the schedule to settings, which are checked here under
        ' their stored key names.
        form.MainTabs.SelectedTab = form.LogTab
        Assert.Equal("1", SettingManager.GetApplicationSetting("ShutdownAfterBackup"))
        Assert.Equal("07:45", SettingManager.GetApplicationSettingDate("DaillyBackupStart").ToString("HH:mm"))
        form.Close()
    End Sub

    <Fact>
    Public Sub NextBackupIsTodaysSlotUntilABackupStartedAfterIt()
        ' The daily slot is midnight and only its time matters, so today's slot (Today at 00:00)
        ' has always passed by the time the test runs.
        SettingManager.SetApplicationSetting("DaillyBackupStart", New DateTime(2001, 1, 10, 0, 0, 0).ToString())
        ' Never backed up yet: today's slot, already passed, is still the next one.
        SettingManager.SetApplicationSetting("LastBackupStart", "")
        Assert.Equal(Today, ScheduleWindow.GetNextScheduledDate())
        ' A backup started yesterday began before today's slot, so today's slot is still the next
        ' one.
        SettingManager.SetApplicationSetting("LastBackupStart", Now.AddDays(-1).ToString())
        Assert.Equal(Today, ScheduleWindow.GetNextScheduledDate())
        ' A backup started now falls after today's 00:00 slot, so the next slot moves to tomorrow.
        SettingManager.SetApplicationSetting("LastBackupStart", Now.ToString())
        Assert.Equal(Today.AddDays(1), ScheduleWindow.GetNextScheduledDate())
    End Sub

    <Fact>
    Public Sub ElapsedDaysMustExceedTheIntervalStrictly()
        Dim days As Double
        ' The last start was 3 days and 1 hour ago. With an interval of 3, days comes back as 3.0
        ' (whole days only), and 3 is not more than 3, so the interval is not exceeded. With an
        ' interval of 2, 3 > 2 and it is.
        SettingManager.SetApplicationSetting("LastBackupStart", Now.AddDays(-3).AddHours(-1).ToString())
        SettingManager.SetApplicationSetting("BackupInterval", "3")
        Assert.False(ScheduleWindow.IsElapsedDaysExceeded(days))
        Assert.Equal(3.0, days)
        SettingManager.SetApplicationSetting("BackupInterval", "2")
        Assert.True(ScheduleWindow.IsElapsedDaysExceeded(days))
    End Sub

    <Fact>
    Public Sub FolderIsAddedEditedRefusedAsDuplicateRemovedAndSaved()
        ' An empty stored list loads an empty grid, so the first add produces the only entry.
        SettingManager.SetApplicationSetting("DirectoryList", "")
        SettingsBinder.LoadDirectoryListGrid()
        Dim grid As DataGridView = Main.DirectoryListDataGridView
        ' ShowEmpty opens the edit form for a new folder. With only the name typed, the entry is
        ' stored with the form's defaults as name;True;3;True; including the trailing semicolon.
        Global.My.MyProject.Forms.DirectoryEditForm.ShowEmpty()
        Global.My.MyProject.Forms.DirectoryEditForm.DirectoryNameTextBox.Text = "/data/photos"
        Global.My.MyProject.Forms.DirectoryEditForm.ModifyButton.PerformClick()
        Assert.Equal("/data/photos;True;3;True;", SettingManager.GetApplicationSetting("DirectoryList"))

        ' The current cell picks the row that ShowFilled loads into the form for editing.
        grid.CurrentCell = grid.Rows(0).Cells(0)
        Global.My.MyProject.Forms.DirectoryEditForm.ShowFilled()
        Global.My.MyProject.Forms.DirectoryEditForm.IncludeSubDirectoriesCheckBox.Checked = False
        Global.My.MyProject.Forms.DirectoryEditForm.VersionsTextBox.Text = "2"
        Global.My.MyProject.Forms.DirectoryEditForm.ModifyButton.PerformClick()
        Assert.Equal("/data/photos;False;2;True;", SettingManager.GetApplicationSetting("DirectoryList"))

        Global.My.MyProject.Forms.DirectoryEditForm.ShowEmpty()
        Global.My.MyProject.Forms.DirectoryEditForm.DirectoryNameTextBox.Text = "/data/photos"
        ' Adding the same name again is refused with one message box, and the grid keeps one row.
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        Global.My.MyProject.Forms.DirectoryEditForm.ModifyButton.PerformClick()
        Assert.False(box.Enabled)
        Global.My.MyProject.Forms.DirectoryEditForm.Close()
        Assert.Equal(1, grid.Rows.Count)

        ' Removal asks for confirmation, answered OK here. Saving the grid then stores an empty
        ' string, with no separator left.
        grid.CurrentCell = grid.Rows(0).Cells(0)
        box = AnswerNextMsgBox(DialogResult.OK)
        SettingsBinder.ConfirmRemoveSelectedDirectory()
        SettingsBinder.SaveDirectoryListFromGrid()
        Assert.Equal("", SettingManager.GetApplicationSetting("DirectoryList"))
    End Sub

    <Fact>
    Public Sub ExclusionIsAddedEditedRefusedAsDuplicateAndSaved()
        ' Entries are stored as extension;description, each ended by #. A new entry without a
        ' description is saved as "log;#" after the existing one.
        SettingManager.SetApplicationSetting("ExclusionList", "tmp;fichiers temporaires#")
        SettingsBinder.LoadExclusionList()
        Dim grid As DataGridView = Main.ExclusionListDataGridView
        Global.My.MyProject.Forms.ExclusionEditForm.ShowEmpty()
        Global.My.MyProject.Forms.ExclusionEditForm.ExtensionTextBox.Text = "log"
        Global.My.MyProject.Forms.ExclusionEditForm.ModifyButton.PerformClick()
        Assert.Equal("tmp;fichiers temporaires#log;#", SettingManager.GetApplicationSetting("ExclusionList"))

        ' The new entry is the second row, and editing it changes only its description.
        grid.CurrentCell = grid.Rows(1).Cells(0)
        Global.My.MyProject.Forms.ExclusionEditForm.ShowFilled()
        Global.My.MyProject.Forms.ExclusionEditForm.DescriptionTextBox.Text = "journaux"
        Global.My.MyProject.Forms.ExclusionEditForm.ModifyButton.PerformClick()
        Assert.Equal("tmp;fichiers temporaires#log;journaux#", SettingManager.GetApplicationSetting("ExclusionList"))

        Global.My.MyProject.Forms.ExclusionEditForm.ShowEmpty()
        Global.My.MyProject.Forms.ExclusionEditForm.ExtensionTextBox.Text = "tmp"
        ' An extension already in the list is refused with a message box, and the grid keeps its
        ' two rows.
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        Global.My.MyProject.Forms.ExclusionEditForm.ModifyButton.PerformClick()
        Assert.False(box.Enabled)
        Global.My.MyProject.Forms.ExclusionEditForm.Close()
        Assert.Equal(2, grid.Rows.Count)
    End Sub

    <Fact>
    Public Sub LogTabIsFilledFromTheLogFile()
        ' LoadLogFileIntoGrid reads BackupIx.log from the folder that Prepare returned, one row
        ' per line in file order.
        File.WriteAllLines(Path.Combine(appDir, "BackupIx.log"), {"ligne 1", "ligne 2"})
        SettingsBinder.LoadLogFileIntoGrid(Main.LogDataGridView)
        Assert.Equal(2, Main.LogDataGridView.Rows.Count)
        Assert.Equal("ligne 2", Main.LogDataGridView.Rows(1).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheSelectedTab()
        ' The list is emptied first, so the only entry stored after closing is the row added to
        ' the grid.
        SettingManager.SetApplicationSetting("ExclusionList", "")
        Dim form As BackupIx.MainForm = Main()
        form.Show()
        form.MainTabs.SelectedTab = form.ExclusionListTab
        form.ExclusionListDataGridView.Rows.Add("bak", "copies")
        ' Closing the window while the exclusion tab is selected saves that grid to settings, with
        ' no explicit save call.
        form.Close()
        Assert.Equal("bak;copies#", SettingManager.GetApplicationSetting("ExclusionList"))
    End Sub

    <Fact>
    Public Sub NumericInputMustBeANumberWithinRangeAfterRounding()
        ' A non-number is refused with a message box that the timer answers.
        Dim box As Timer = AnswerNextMsgBox(DialogResult.OK)
        Assert.False(InputValidator.ValidateNumericInRange("deux", "Versions", 1, 3))
        Assert.False(box.Enabled)
        ' No timer is armed here, so a valid value must pass without any message box.
        Assert.True(InputValidator.ValidateNumericInRange("2.6", "Versions", 1, 3))
        box = AnswerNextMsgBox(DialogResult.OK)
        ' A value above 3 and one too large for an Integer are both refused, each with a message
        ' box.
        Assert.False(InputValidator.ValidateNumericInRange("3.6", "Versions", 1, 3))
        box = AnswerNextMsgBox(DialogResult.OK)
        Assert.False(InputValidator.ValidateNumericInRange("99999999999", "Versions", 1, 3))
        ' The prompt warns of a number out of range and asks again; cancelling it gives 0
        box = AnswerDialogs("99999999999", DialogResult.OK, DialogResult.Cancel)
        ' Three windows come up in turn. The prompt gets the oversized number, the out-of-range
        ' warning is closed with OK, and the prompt shown again is cancelled, which makes the
        ' method return 0.
        Assert.Equal(0.0, InputValidator.PromptForIntegerInRange("Versions", "Versions", 3, 1, 3))
        Assert.False(box.Enabled)
    End Sub

    <Fact>
    Public Sub EachDueNotificationIsRaisedOnceAndSavedInItsFormat()
        ' Starting from an empty stored list, each call returns the next notification due, until
        ' one comes back with an empty code. The ten-call bound stops a list that never ends.
        SettingManager.SetApplicationSetting("NotificationList", "")
        Dim codes As New List(Of String)
        For i As Integer = 1 To 10
            Dim notif As BackupIx.NotificationManager.Notification = New BackupIx.NotificationManager().GetNextNotificationToBeRaised()
            If notif.code = "" Then Exit For
            ' No code may come back twice: once raised, a notification is recorded and not raised
            ' again.
            Assert.DoesNotContain(notif.code, codes)
            codes.Add(notif.code)
        Next
        Assert.NotEmpty(codes)
        ' The stored list holds one #-terminated entry per raised code, so splitting on # leaves
        ' an empty last part.
        Dim entries() As String = SettingManager.GetApplicationSetting("NotificationList").Split("#"c)
        Assert.Equal("", entries.Last())
        Assert.Equal(codes.Count, entries.Length - 1)
        For Each entry As String In entries.Take(codes.Count)
            Dim fields() As String = entry.Split(";"c)
            ' Each entry has five ;-separated fields: the second is 10, 20 or 30, the third is
            ' True, and the fourth is a date from this run.
            Assert.Equal(5, fields.Length)
            Assert.Contains(CInt(fields(1)), {10, 20, 30})
            Assert.True(CBool(fields(2)))
            Assert.True(CDate(fields(3)) > Now.AddMinutes(-5))
        Next
    End Sub
End Class
