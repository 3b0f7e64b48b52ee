Imports DeletedFilesBackup

Namespace BackupIx
''' <summary>
''' The trash of the computer chosen in RestoreForm: its deleted files, undeleted one by one or
''' erased all at once. The list is reloaded after each.
''' </summary>
Public Class TrashForm
    Private Sub TrashForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDeletedFiles(My.Forms.RestoreForm.ComputerNameComboBox.Text)
    End Sub

    Private Sub UndeleteButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndeleteButton.Click
        UndeleteSelectedFile(My.Forms.RestoreForm.ComputerNameComboBox.Text)
    End Sub

    Private Sub EraseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EraseButton.Click
        ConfirmAndEraseDeletedFiles()
        LoadDeletedFiles(My.Forms.RestoreForm.ComputerNameComboBox.Text)
    End Sub
End Class
End Namespace
