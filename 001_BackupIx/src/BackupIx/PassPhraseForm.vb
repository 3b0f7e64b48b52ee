Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Last setup step: the passphrase of this computer, registered on the server for a new computer
''' (NewPcTextBox YES, set by RegisterUserForm) or checked by it for a known one; then the main
''' window.
''' </summary>
Public Class PassPhraseForm
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim message As String = RegisterPassphrase(PassPhraseTextBox.Text)
        If message <> "" Then
            MsgBox(message, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Me.Close()
        My.Forms.MainForm.Show()
    End Sub

    ''' <summary>
    ''' Returns the message to show, or "" once the passphrase is stored and the configuration complete.
    ''' </summary>
    Friend Function RegisterPassphrase(ByVal passPhrase As String) As String
        If Not UserInfos.CheckPassphrase(passPhrase) Then
            Return StringDecoder.DecodeBase64Unicode("TABhACAAYwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUAIABkAG8AaQB0ACAAYwBvAG0AcABvAHIAdABlAHIAIAA=") & UserInfos.passPhraseLength & StringDecoder.DecodeBase64Unicode("IABjAGEAcgBhAGMAdADoAHIAZQBzAC4A")
        End If
        ' The server keeps the computer name encrypted with the passphrase (hex) and checks it the
        ' same way later (see EnsureComputerPassphrase).
        Dim encryptedComputerName As String = Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(passPhrase, Utilities.string2byte(My.Computer.Name)))
        Dim accepted As Boolean
        Cursor = Cursors.WaitCursor
        If NewPcTextBox.Text = StringDecoder.DecodeBase64Unicode("WQBFAFMA") Then
            accepted = WebServices.ServerRegisterPassphrase(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword, My.Computer.Name, encryptedComputerName) = WebServices.ServerRegisterPassphraseReturnCode.Ok
        Else
            accepted = WebServices.ServerCheckPassphrase(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword, My.Computer.Name, encryptedComputerName) = WebServices.ServerCheckPassphraseReturnCode.Ok
        End If
        Cursor = Cursors.Arrow
        If Not accepted Then
            Return StringDecoder.DecodeBase64Unicode("TABlACAAcwBlAHIAdgBlAHUAcgAgAG4AJwBhACAAcABhAHMAIABhAGMAYwBlAHAAdADpACAAbABhACAAYwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUAIAA6ACAAZQBsAGwAZQAgAG4AJwBlAHMAdAAgAHAAYQBzACAAYwBvAHIAcgBlAGMAdABlACAAbwB1ACAAbABlACAAcwBlAHIAdgBlAHUAcgAgAG4AJwBlAHMAdAAgAHAAYQBzACAAagBvAGkAZwBuAGEAYgBsAGUALgA=")
        End If
        UserInfos.SetLocalPassphrase(passPhrase)
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA"), 1)
        Return ""
    End Function
End Class
End Namespace
