Imports ConfigurationViews
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Switches this computer to another account: the entered username and password are kept only
''' once the server accepts them.
''' </summary>
Public Class ChangeUsernameForm
    ''' <summary>
    ''' The entered pair is checked by the server before anything is stored. The third argument is
    ''' passed empty here.
    ''' </summary>
    Private Sub ModifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        Cursor = Cursors.WaitCursor
        Dim ret As WebServices.ServerCheckUserReturnCode = WebServices.ServerCheckUser(UsernameTextBox.Text, PasswordTextBox.Text, "")
        Cursor = Cursors.Arrow
        ' A failed web service access gets its own message. Every other code that is not Ok falls
        ' to the next branch.
        If ret = WebServices.ServerCheckUserReturnCode.WebserviceAccessFailed Then
            MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHMAZQAgAGMAbwBuAG4AZQBjAHQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgAuACAAVgBlAHUAaQBsAGwAZQB6ACAAdgDpAHIAaQBmAGkAZQByACAAcQB1AGUAIAB2AG8AdAByAGUAIABjAG8AbgBuAGUAeABpAG8AbgAgAGkAbgB0AGUAcgBuAGUAdAAgAGYAbwBuAGMAdABpAG8AbgBuAGUALgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf ret <> WebServices.ServerCheckUserReturnCode.Ok Then
            ' Any refusal other than an access failure is reported with this single message,
            ' whatever the code.
            MsgBox(StringDecoder.DecodeBase64Unicode("TABlACAAbgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAbwB1ACAAbABlACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIABuACcAZQBzAHQAIABwAGEAcwAgAGMAbwByAHIAZQBjAHQALAAgAHYAZQB1AGkAbABsAGUAegAgAGwAZQBzACAAdgDpAHIAaQBmAGkAZQByAC4A"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Both values are stored only after Ok, and together, so a refused attempt leaves the
        ' stored account unchanged.
        UserInfos.SetLocalUsername(UsernameTextBox.Text)
        UserInfos.SetLocalPassword(PasswordTextBox.Text)
        ' This is called only after both values are stored.
        SettingsBinder.LoadUserCredentials()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel keeps the current account and makes no server call.
    ''' </summary>
    Private Sub CancButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
