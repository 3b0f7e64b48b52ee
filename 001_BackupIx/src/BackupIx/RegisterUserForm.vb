' A Windows Forms dialog that checks a username and password against web services, registers this
' computer, and then hands over to PassPhraseForm. The credentials are first stored in UserInfos,
' and every later call reads them back from there. The user check must pass before anything else
' runs; when it does, an application setting is written, the computer check fills PassPhraseForm's
' NewPcTextBox, and the registration result decides whether the flow moves on or stays here with a
' message.
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
Public Class RegisterUserForm
    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        My.Forms.ConfigurationWelcomeForm.Show()
    End Sub
    Private Sub CancButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Dim reply As MsgBoxResult
        ' The form closes only on Yes; any other answer leaves it open.
        reply = MsgBox(StringDecoder.DecodeBase64Unicode("RQB0AGUAcwAgAHYAbwB1AHMAIABzAPsAcgAgAGQAZQAgAHYAbwB1AGwAbwBpAHIAIABhAG4AbgB1AGwAZQByACAAPwA="), MsgBoxStyle.YesNo)
        If reply = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
    Private Sub ModifyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        Cursor = Cursors.WaitCursor
        ' write inputs
        UserInfos.SetLocalUsername(username.Text)
        UserInfos.SetLocalPassword(password.Text)
        ' check local username in db
        Dim ret1 As WebServices.ServerCheckUserReturnCode
        ' The third argument is always passed as an empty string here.
        ret1 = WebServices.ServerCheckUser(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword, "")
        ' Any result other than Ok resets the cursor, shows a message and leaves the handler, so
        ' neither the computer check nor the registration runs.
        If ret1 <> WebServices.ServerCheckUserReturnCode.Ok Then
            Cursor = Cursors.Arrow
            MsgBox(StringDecoder.DecodeBase64Unicode("TABlACAAbgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAbwB1ACAAbABlACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIABuACcAZQBzAHQAIABwAGEAcwAgAGMAbwByAHIAZQBjAHQALAAgAHYAZQB1AGkAbABsAGUAegAgAGwAZQBzACAAdgDpAHIAaQBmAGkAZQByAC4A"))
            Exit Sub
        Else
            ' This runs only after a successful user check and stores the value 1 under a name
            ' decoded at runtime.
            SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBDAG8AbgBmAGkAZwB1AHIAYQB0AGkAbwBuAEMAbwBtAHAAbABlAHQAZQA="), 1)
        End If
        ' check username/password/newPC
        Dim ret As WebServices.ServerCheckUserComputerReturnCode
        ret = WebServices.ServerCheckUserComputer(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword)
        ' Only NO and YES set NewPcTextBox; any other result shows a warning but does not exit, so
        ' registration is still attempted.
        If ret = WebServices.ServerCheckUserComputerReturnCode.NO Then
            My.Forms.PassPhraseForm.NewPcTextBox.Text = StringDecoder.DecodeBase64Unicode("TgBPAA==")
        ElseIf ret = WebServices.ServerCheckUserComputerReturnCode.YES Then
            My.Forms.PassPhraseForm.NewPcTextBox.Text = StringDecoder.DecodeBase64Unicode("WQBFAFMA")
        Else
            Dim reply As MsgBoxResult
            reply = MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHMAZQAgAGMAbwBuAG4AZQBjAHQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgAuACAAVgBlAHUAaQBsAGwAZQB6ACAAdgDpAHIAaQBmAGkAZQByACAAcQB1AGUAIAB2AG8AdAByAGUAIABjAG8AbgBuAGUAeABpAG8AbgAgAGkAbgB0AGUAcgBuAGUAdAAgAGYAbwBuAGMAdABpAG8AbgBuAGUALgA="), MsgBoxStyle.Exclamation)
        End If

        Dim ret2 As WebServices.ServerRegisterComputerReturnCode
        ret2 = WebServices.ServerRegisterComputer(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword)
        ' The cursor is reset before the branches, and only the success branch switches back to
        ' the wait cursor around GetComputerInfo.
        Cursor = Cursors.Arrow
        If ret2 = WebServices.ServerRegisterComputerReturnCode.Ok Then
            Cursor = Cursors.WaitCursor
            ServerInfos.GetComputerInfo()
            Cursor = Cursors.Arrow
            Me.Close()
            My.Forms.PassPhraseForm.Show()
        ElseIf ret2 = WebServices.ServerRegisterComputerReturnCode.WebserviceAccessFailed Then
            MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHMAZQAgAGMAbwBuAG4AZQBjAHQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgAuACAAVgBlAHUAaQBsAGwAZQB6ACAAdgDpAHIAaQBmAGkAZQByACAAcQB1AGUAIAB2AG8AdAByAGUAIABjAG8AbgBuAGUAeABpAG8AbgAgAGkAbgB0AGUAcgBuAGUAdAAgAGYAbwBuAGMAdABpAG8AbgBuAGUALgA="), MsgBoxStyle.Exclamation)
        Else
            MsgBox(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbAAnAGUAbgByAGUAZwBpAHMAdAByAGUAbQBlAG4AdAAuAA=="), MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub buttonCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim reply As MsgBoxResult
        reply = MsgBox(StringDecoder.DecodeBase64Unicode("RQB0AGUAcwAgAHYAbwB1AHMAIABzAPsAcgAgAGQAZQAgAHYAbwB1AGwAbwBpAHIAIABhAG4AbgB1AGwAZQByACAAPwA="), MsgBoxStyle.YesNo)
        If reply = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
End Class
End Namespace
