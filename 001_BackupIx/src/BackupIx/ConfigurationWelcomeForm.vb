' Handles the welcome dialog's buttons: Exit asks a yes/no question and quits only on Yes, while
' OK makes sure the directory named by an application setting exists, then hands over to the
' connection configuration form.
Imports System.IO
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
Public Class ConfigurationWelcomeForm

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click

        Dim MessageBoxResult As Microsoft.VisualBasic.MsgBoxResult
        MessageBoxResult = MsgBox(StringDecoder.DecodeBase64Unicode("RQB0AGUAcwAgAHYAbwB1AHMAIABzAPsAcgAgAGQAZQAgAHYAbwB1AGwAbwBpAHIAYQByAHIA6gB0AGUAcgAgAEIAYQBjAGsAdQBwAEkAeAAgAD8A"), MsgBoxStyle.YesNo)

        ' Any answer other than Yes leaves the dialog open.
        If MessageBoxResult = MsgBoxResult.Yes Then
            Application.Exit()

        End If

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' CreateDirectory also creates any missing parent folders.
        If Directory.Exists(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QQBwAHAAbABpAGMAYQB0AGkAbwBuAFAAYQB0AGgA"))) = False Then
            Dim di As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QQBwAHAAbABpAGMAYQB0AGkAbwBuAFAAYQB0AGgA")))
        End If
        ' The next form is shown only after this one closes.
        Me.Close()
        My.Forms.ConnectionConfigurationForm.Show()


    End Sub

End Class
End Namespace
