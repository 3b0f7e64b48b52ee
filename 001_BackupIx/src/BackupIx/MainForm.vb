' Runs the main settings window. Each tab's controls are loaded through SettingsBinder when the
' tab is selected, and written back when the tab is left or when the form closes. The backup and
' restore buttons first call ServerInfos.TestServerConnection and go on only when it returns True;
' otherwise they show the returned status text. Editing single directories and exclusions, and
' changing the user name, password or passphrase, is handed to default form instances from
' My.Forms. On Load the form records its designed size, shrinks to a fixed size, and keeps the
' recorded size for SaveWindowStateHandler to put back.
Imports ConfigurationViews
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
Partial Public Class MainForm
    ''' <summary>
    ''' Width and height the form had before Load resized it. Both stay 0 until MainForm_Load has
    ''' run.
    ''' </summary>
    Private _normalWindowHeight As Integer
    Private _normalWindowWidth As Integer

    'Save the settings of the selected tab when the form closes
    Private Sub MainForm_FormClosing(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Deselecting does not fire when the form closes without a tab change, so the tab still
        ' shown would lose its edits without this. The selected tab's Name is matched against
        ' decoded names. Only four tabs have a save case, the same four handled in
        ' MainTabs_Deselecting; any other name matches no case and nothing is saved.
        Select Case MainTabs.SelectedTab.Name
            Case StringDecoder.DecodeBase64Unicode("QwBvAG4AbgBlAGMAdABpAG8AbgBUAGEAYgA=")
                SettingsBinder.SaveProxySettings()
            Case StringDecoder.DecodeBase64Unicode("UwBjAGgAZQBkAHUAbABlAHIAVABhAGIA")
                SettingsBinder.SaveAutomaticBackupSettings()
            Case StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATABpAHMAdABUAGEAYgA=")
                SettingsBinder.SaveDirectoryListFromGrid()
            Case StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATABpAHMAdABUAGEAYgA=")
                SettingsBinder.SaveExclusionListFromGrid()
        End Select
    End Sub

    Private Sub BackupButton_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles BackupButton.Click
        ' Starts empty and is passed to TestServerConnection. Whatever text it holds after a
        ' failed test is what the message box shows.
        Dim statusDescription As String = ""
        ' Only a passing connection test reaches the backup confirmation; a failed one starts
        ' nothing.
        If ServerInfos.TestServerConnection(statusDescription) Then
            SettingsBinder.ConfirmAndStartBackup()
        Else
            MsgBox(statusDescription)
        End If
    End Sub

    Private Sub RestoreButton_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles RestoreButton.Click
        ' The status text is set before the test so it is visible while the connection is checked.
        ' On failure it is cleared again before the message appears.
        SettingsBinder.SetStatusText(StringDecoder.DecodeBase64Unicode("VABlAHMAdAAgAGQAZQAgAGwAYQAgAGMAbwBuAG4AZQBjAHQAaQBvAG4AIABhAHYAZQBjACAAbABlACAAcwBlAHIAdgBlAHUAcgAuAC4ALgA="))
        Dim statusDescription As String = ""
        If ServerInfos.TestServerConnection(statusDescription) Then
            SettingsBinder.SetStatusText(StringDecoder.DecodeBase64Unicode("TABhACAAYwBvAG4AbgBlAHgAaQBvAG4AIABmAG8AbgBjAHQAaQBvAG4AbgBlACwAIABvAHUAdgBlAHIAdAB1AHIAZQAgAGQAZQAgAGwAYQAgAGYAZQBuAOoAdAByAGUAIABkAGUAIAByAGUAcwB0AGEAdQByAGEAdABpAG8AbgAuAC4ALgA="))
            ' The restore window is shown before this form closes, so it is already open when the
            ' settings window goes away.
            My.Forms.RestoreForm.Show()
            Me.Close()
        Else
            SettingsBinder.SetStatusText("")
            MsgBox(statusDescription)
        End If
    End Sub

    Private Sub CloseToolStripButton_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles CloseToolStripButton.Click
        ' Closes only this form. The application and the tray icon stay, unlike in
        ' ExitToolStripButton_Click.
        Me.Close()
    End Sub

    'Close application
    Private Sub ExitToolStripButton_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles ExitToolStripButton.Click
        Dim exitResult As MsgBoxResult
        ' The application setting, converted with CBool, picks which of two Yes/No prompts is
        ' shown. Both prompts use the same caption and lead to the same exit path.
        If CBool(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA="))) Then
            exitResult = MsgBox(StringDecoder.DecodeBase64Unicode("QQBUAFQARQBOAFQASQBPAE4AIABsAGEAIABzAGEAdQB2AGUAZwBhAHIAZABlACAAZQBzAHQAIABlAG4AIABjAG8AdQByAHMALgAgAFMAaQAgAHYAbwB1AHMAIABxAHUAaQB0AHQAZQB6ACAAbAAnAGEAcABwAGwAaQBjAGEAdABpAG8AbgAgAG0AYQBpAG4AdABlAG4AYQBuAHQALAAgAHQAbwB1AHMAIABsAGUAcwAgAGYAaQBjAGgAaQBlAHIAcwAgAG4AZQAgAHMAZQByAG8AbgB0ACAAcABhAHMAIABzAGEAdQB2AGUAZwBhAHIAZADpAHMALgAgAFYAbwB1AGwAZQB6AC0AdgBvAHUAcwAgAHEAdQBhAG4AZAAgAG0A6gBtAGUAIAAgAHEAdQBpAHQAdABlAHIAIABsACcAYQBwAHAAbABpAGMAYQB0AGkAbwBuACAAPwA="), _
                                MsgBoxStyle.YesNo, _
                                StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))
        Else
            exitResult = MsgBox(StringDecoder.DecodeBase64Unicode("VgBlAHUAaQBsAGwAZQB6ACAAYwBvAG4AZgBpAHIAbQBlAHIAIABxAHUAZQAgAHYAbwB1AHMAIABzAG8AdQBoAGEAaQB0AGUAegAgAGEAcgByAOoAdABlAHIAIABsACcAYQBwAHAAbABpAGMAYQB0AGkAbwBuAC4AIABMAGUAcwAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAcwAgAG4AZQAgAHMAbwBuAHQAIABlAGYAZgBlAGMAdAB1AOkAZQBzACAAcQB1AGUAIABsAG8AcgBzAHEAdQBlACAAbAAnAGEAcABwAGwAaQBjAGEAdABpAG8AbgAgAGUAcwB0ACAAYQBjAHQAaQB2AGUALgBWAG8AdQBsAGUAegAtAHYAbwB1AHMAIABxAHUAYQBuAGQAIABtAOoAbQBlACAAIABxAHUAaQB0AHQAZQByACAAbAAnAGEAcABwAGwAaQBjAGEAdABpAG8AbgAgAD8A"), _
                                MsgBoxStyle.YesNo, _
                                StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))
        End If
        ' Any answer but Yes leaves the application running untouched.
        If exitResult = MsgBoxResult.Yes Then
            ' The tray icon owned by StartupForm is disposed first, so it leaves the notification
            ' area before the form closes and Application.Exit ends the message loop.
            My.Forms.StartupForm.backupixNotifyIcon.Dispose()
            Me.Close()
            System.Windows.Forms.Application.Exit()
        End If
    End Sub

    'Setup form def size
    Private Sub MainForm_Load(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles MyBase.Load
        ' The last backup status is loaded before the window is resized.
        SettingsBinder.RefreshLastBackupStatus()
        ' The size before the change is recorded so SaveWindowStateHandler can restore it. After
        ' Load the form is 650 wide and 325 high, whatever its designed size.
        _normalWindowHeight = Me.Height
        _normalWindowWidth = Me.Width
        Me.Height = 325
        Me.Width = 650
    End Sub

    'Handle maximize and restore window
    Private Sub SaveWindowStateHandler(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs)
        ' Puts back the size recorded in MainForm_Load. If run before Load, both fields are still
        ' 0 and the form would be given a height and width of 0.
        Me.Height = _normalWindowHeight
        Me.Width = _normalWindowWidth
    End Sub

    'Each tab loads its settings when it is chosen and saves them when it is left. A TabPage's
    'Enter is not used: Mono raises it again on every focus move inside the page.
    Private Sub MainTabs_Selected(ByVal sender As System.Object, _
                                  ByVal e As System.Windows.Forms.TabControlEventArgs) Handles MainTabs.Selected
        ' Tabs are matched by reference with Is, so renaming a tab does not affect this dispatch,
        ' unlike the Name match in MainForm_FormClosing. The status and log tabs only load here;
        ' they have no save handler.
        If e.TabPage Is StatusTab Then UpdateStatusTabHandler(sender, e)
        If e.TabPage Is ConnectionTab Then UpdateConnectionTabHandler(sender, e)
        If e.TabPage Is SchedulerTab Then UpdateSchedulerTabHandler(sender, e)
        If e.TabPage Is DirectoryListTab Then UpdateDirectoryListTabHandler(sender, e)
        If e.TabPage Is ExclusionListTab Then UpdateExclusionListTabHandler(sender, e)
        If e.TabPage Is LogTab Then UpdateLogTabHandler(sender, e)
    End Sub

    Private Sub MainTabs_Deselecting(ByVal sender As System.Object, _
                                     ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles MainTabs.Deselecting
        ' e.Cancel is not set here or in the save handlers, so leaving a tab always goes ahead
        ' after the save.
        If e.TabPage Is ConnectionTab Then SaveConnectionTabHandler(sender, e)
        If e.TabPage Is SchedulerTab Then SaveSchedulerTabHandler(sender, e)
        If e.TabPage Is DirectoryListTab Then SaveDirectoryListTabHandler(sender, e)
        If e.TabPage Is ExclusionListTab Then SaveExclusionListTabHandler(sender, e)
    End Sub

    'Update methods for the main form status and separate tabs
    Public Sub CallUpdateGlobalStatusTab()
        ' Public so code outside this form can refresh the last backup status shown on it.
        SettingsBinder.RefreshLastBackupStatus()
    End Sub

    Private Sub UpdateStatusTabHandler(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs)
        SettingsBinder.RefreshLastBackupDetails()
    End Sub

    Public Sub CallUpdateStatusTab()
        ' Same refresh as UpdateStatusTabHandler, exposed for callers outside the form.
        SettingsBinder.RefreshLastBackupDetails()
    End Sub

    Private Sub UpdateConnectionTabHandler(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs)
        ' Selecting the connection tab loads user credentials, while leaving it saves proxy
        ' settings; the two calls do not mirror each other.
        SettingsBinder.LoadUserCredentials()
    End Sub

    Private Sub SaveConnectionTabHandler(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs)
        SettingsBinder.SaveProxySettings()
    End Sub

    Private Sub UseIeParametersCheckBox_CheckedChanged(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) Handles UseIeParametersCheckBox.CheckedChanged
        ' The enabled state of the proxy controls is recomputed in SettingsBinder on each change
        ' of the checkbox, not kept in this form.
        SettingsBinder.SetProxyControlsEnabledFromIe()
    End Sub

    Private Sub ProxyNeededCheckBox_CheckedChanged(ByVal sender As System.Object, _
                                                   ByVal e As System.EventArgs) Handles ProxyNeededCheckBox.CheckedChanged
        SettingsBinder.SetProxyFieldsEnabledFromProxyNeeded()
    End Sub

    Private Sub TestConnectionButton_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles TestConnectionButton.Click
        ' The wait cursor stays until RunServerSpeedTest returns. Afterwards the plain arrow is
        ' set, not whatever cursor was in use before.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        SettingsBinder.RunServerSpeedTest()
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub

    Private Sub ChangeUsernameButton_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles ChangeUsernameButton.Click

        ' My.Forms returns the project's default instance, so repeated clicks show the same form
        ' rather than a new one each time.
        Dim changeUsernameForm As ChangeUsernameForm = My.Forms.ChangeUsernameForm
        changeUsernameForm.Show()
    End Sub

    Private Sub ChangePasswordButton_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles ChangePasswordButton.Click

        Dim changePasswordForm As ChangePasswordForm = My.Forms.ChangePasswordForm
        changePasswordForm.Show()
    End Sub

    Private Sub UpdateSchedulerTabHandler(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs)
        ' Automatic backup settings are read again each time the tab is chosen, so values saved on
        ' leaving it are shown on return.
        SettingsBinder.LoadAutomaticBackupSettings()
    End Sub

    Private Sub SaveSchedulerTabHandler(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs)
        SettingsBinder.SaveAutomaticBackupSettings()
    End Sub

    Private Sub GetPassphraseButton_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles GetPassphraseButton.Click
        ' The change form opens only after PromptAndVerifyPassword returns True. A failure shows
        ' a warning and opens nothing.
        If Not SettingsBinder.PromptAndVerifyPassword() Then
            MsgBox("Mot de passe incorrect.", MsgBoxStyle.Exclamation)
            Exit Sub
        Else
            Dim changePassphraseForm As ChangePassphraseForm = My.Forms.ChangePassphraseForm
            changePassphraseForm.Show()
        End If
    End Sub

    Private Sub AutomaticBackupCheckBox_CheckedChanged(ByVal sender As System.Object, _
                                                       ByVal e As System.EventArgs) Handles AutomaticBackupCheckBox.CheckedChanged
        ' Enabling or disabling the scheduling controls is left to SettingsBinder on each change
        ' of the checkbox.
        SettingsBinder.SetAutomaticBackupControlsEnabled()
    End Sub

    'Directory setup panel
    Private Sub UpdateDirectoryListTabHandler(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs)
        ' The grid is reloaded each time the tab is chosen, and saved from the grid when the tab
        ' is left.
        SettingsBinder.LoadDirectoryListGrid()
    End Sub

    Private Sub SaveDirectoryListTabHandler(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs)
        SettingsBinder.SaveDirectoryListFromGrid()
    End Sub

    'Edit the selected directory.
    Private Sub DirectoryListDataGridView_CellDoubleClick(ByVal sender As Object, _
                                                          ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles DirectoryListDataGridView.CellDoubleClick

        ' The same default DirectoryEditForm serves both editing and adding: ShowFilled here for
        ' the selected row, ShowEmpty for a new entry.
        Dim directoryEditForm As DirectoryEditForm = My.Forms.DirectoryEditForm
        directoryEditForm.ShowFilled()
    End Sub

    'Add a new directory.
    Private Sub NewDirectoryButton_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles NewDirectoryButton.Click

        Dim directoryEditForm As DirectoryEditForm = My.Forms.DirectoryEditForm
        directoryEditForm.ShowEmpty()
    End Sub

    'Delete an existing directory.
    Private Sub DeleteDirectoryButton_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles DeleteDirectoryButton.Click
        ' Any confirmation and the removal itself happen in SettingsBinder; nothing here checks
        ' that a row is selected.
        SettingsBinder.ConfirmRemoveSelectedDirectory()
    End Sub

    'Exclusion setup
    Private Sub UpdateExclusionListTabHandler(ByVal sender As System.Object, _
                                              ByVal e As System.EventArgs)
        SettingsBinder.LoadExclusionList()
    End Sub

    Private Sub SaveExclusionListTabHandler(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs)
        SettingsBinder.SaveExclusionListFromGrid()
    End Sub

    'Edit the selected exclusion.
    Private Sub ExclusionListDataGridView_CellDoubleClick(ByVal sender As Object, _
                                                          ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
        Handles ExclusionListDataGridView.CellDoubleClick

        ' The same default ExclusionEditForm handles edits through ShowFilled and new entries
        ' through ShowEmpty.
        Dim exclusionEditForm As ExclusionEditForm = My.Forms.ExclusionEditForm
        exclusionEditForm.ShowFilled()
    End Sub

    'Add a new exclusion.
    Private Sub AddExclusionButton_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles AddExclusionButton.Click

        Dim exclusionEditForm As ExclusionEditForm = My.Forms.ExclusionEditForm
        exclusionEditForm.ShowEmpty()
    End Sub

    'Delete an existing exclusion.
    Private Sub DeleteExclusionButton_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles DeleteExclusionButton.Click
        ' Confirmation and removal of the selected exclusion are left wholly to SettingsBinder.
        SettingsBinder.ConfirmRemoveSelectedExclusion()
    End Sub

    'Log tab
    Private Sub UpdateLogTabHandler(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs)
        ' Unlike the other loaders, this one is handed the grid it fills.
        SettingsBinder.LoadLogFileIntoGrid(Me.LogDataGridView)
    End Sub

End Class
End Namespace
