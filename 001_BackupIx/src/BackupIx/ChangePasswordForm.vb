Imports ConfigurationViews
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Changes the account password on the server, then stores the new one locally.
''' </summary>
Public Class ChangePasswordForm
    Private Sub ModifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        If NewPasswordTextBox.Text <> ConfirmPasswordTextBox.Text Then
            MsgBox(StringDecoder.DecodeBase64Unicode("TABlACAAbgBvAHUAdgBlAGEAdQAgAG0AbwB0ACAAZABlACAAcABhAHMAcwBlACAAZQB0ACAAcwBhACAAYwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4AIABzAG8AbgB0ACAAZABpAGYAZgDpAHIAZQBuAHQAcwAuAA=="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim message As String = ""
        Cursor = Cursors.WaitCursor
        ' The stored credentials are checked first, so a connection fault is told apart from a
        ' wrong old password, which the server refuses below.
        If Not ServerInfos.ChangePasswordServer(OldPasswordTextBox.Text, NewPasswordTextBox.Text, message) Then
            Cursor = Cursors.Arrow
            MsgBox(message, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim ret As WebServices.ServerChangePasswordReturnCode = WebServices.ServerChangePassword(UserInfos.GetLocalUsername, OldPasswordTextBox.Text, NewPasswordTextBox.Text)
        Cursor = Cursors.Arrow
        If ret <> WebServices.ServerChangePasswordReturnCode.Ok Then
            MsgBox(StringDecoder.DecodeBase64Unicode("TABlACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIABuACcAYQAgAHAAYQBzACAA6QB0AOkAIABjAGgAYQBuAGcA6QAuACAAVgBlAHUAaQBsAGwAZQB6ACAAdgDpAHIAaQBmAGkAZQByACAAbAAnAGEAbgBjAGkAZQBuACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUALgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        UserInfos.SetLocalPassword(NewPasswordTextBox.Text)
        SettingsBinder.LoadUserCredentials()
        Me.Close()
    End Sub

    Private Sub CancButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
