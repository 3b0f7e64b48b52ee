Imports ConfigurationViews
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Shows this computer's passphrase and replaces it: the server gets the computer name
''' encrypted with the new passphrase before the passphrase is stored locally.
''' </summary>
Public Class ChangePassphraseForm
    ''' <summary>
    ''' Load shows the stored passphrase and limits the new one to UserInfos.passPhraseLength
    ''' characters, the same number that is put into the refusal message below.
    ''' </summary>
    Private Sub ChangePassphraseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurrentPassphraseTextBox.Text = UserInfos.GetLocalPassphrase()
        NewPassphraseTextBox.MaxLength = UserInfos.passPhraseLength
    End Sub

    Private Sub ModifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        ' A passphrase that CheckPassphrase refuses stops here, before any server call and before
        ' anything is stored.
        If Not UserInfos.CheckPassphrase(NewPassphraseTextBox.Text) Then
            MsgBox(StringDecoder.DecodeBase64Unicode("TABhKDWKEyHuWAgERNYtJHUVUTNwPEPWnFGtIAYFMIDtSDCNBRDuDR2KkCM6IKCFObAvLE3OyPFaLICTeNIqNVFQGDS=") & UserInfos.passPhraseLength & StringDecoder.DecodeBase64Unicode("IABjAGEAcgBhAGMAdADoAHIAZQBzAA=="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim computerName As String = My.Computer.Name
        ' The computer name becomes bytes, is encrypted with the new passphrase, and is written as
        ' hex. PassPhraseForm.RegisterPassphrase sends the same form.
        Dim encryptedComputerName As String = Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(NewPassphraseTextBox.Text, Utilities.string2byte(computerName)))
        Cursor = Cursors.WaitCursor
        ' The account comes from the locally stored username and password. The computer name is
        ' sent both plainly and encrypted.
        Dim ret As WebServices.ServerRegisterPassphraseReturnCode = WebServices.ServerRegisterPassphrase(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword, computerName, encryptedComputerName)
        Cursor = Cursors.Arrow
        ' Any code other than Ok leaves the local passphrase as it was, so the old one stays in
        ' use.
        If ret <> WebServices.ServerRegisterPassphraseReturnCode.Ok Then
            MsgBox(StringDecoder.DecodeBase64Unicode("TABhACAAbgBvAHUAdgBlAGwAbABlACAAYwBsAOkAIABuACcAYQAgAHAAYQBzACAAcAB1ACAA6gB0AHIAZQAgAGUAbgByAGUAZwBpAHMAdAByAOkAZQAgAHMAdQByACAAbABlACAAcwBlAHIAdgBlAHUAcgAuAA=="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The passphrase is stored only after the server has accepted it.
        UserInfos.SetLocalPassphrase(NewPassphraseTextBox.Text)
        ' The scheduler tab is saved before it is reloaded, so its other edits are kept.
        SettingsBinder.SaveAutomaticBackupSettings()
        SettingsBinder.LoadAutomaticBackupSettings()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel closes without a server call and without storing anything.
    ''' </summary>
    Private Sub CancButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
