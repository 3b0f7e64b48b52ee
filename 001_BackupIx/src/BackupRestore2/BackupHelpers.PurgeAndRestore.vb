' Purges old server-side versions of files, or restores files, for the items selected in
' FileListView under the folder selected in DirTreeView. Both methods follow the same order. They
' reject an empty selection, switch to the wait cursor, and resolve the tree node with
' TryBuildNodePath. Then they read each selected item with ReadFileItemFields and act on it. A
' failed node or item read returns at once with only the cursor reset, while a completed loop also
' refreshes the list and hides the progress bar.
Imports BackupIx
Imports BackupRestore
Imports InputValidation
Imports LibraryIx
Imports StringHelpers

Namespace BackupRestore2
Partial Module BackupHelpers

    ''' <summary>
    ''' computerName is used only to pick the passphrase that encrypts each filename before it is
    ''' sent to the server.
    ''' </summary>
    Public Sub PurgeSelectedFile(ByVal computerName As String)
        If RestoreForm.FileListView.SelectedItems.Count = 0 Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAZgBpAGMAaABpAGUAcgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        RestoreForm.Cursor = Cursors.WaitCursor
        SetStatusText(StringDecoder.DecodeBase64Unicode("TABhAG4AYwBlAG0AZQBuAHQAIABkAGUAIABsAGEAIABwAHUAcgBnAGUALgAuAC4A"))

        Dim dirPath As String = ""
        Dim dirName As String = ""
        Dim filename As String = ""
        Dim fileStatus As String = ""
        Dim dirId As Int64, fileId As Int64
        Dim rc As Boolean

        ' The purge still requires a resolvable folder node, even though the server call is keyed
        ' by file id and encrypted filename.
        If TryBuildNodePath(RestoreForm.DirTreeView.SelectedNode, dirId, dirPath, dirName) = False Then
            RestoreForm.Cursor = Cursors.Arrow
            Exit Sub
        End If

        Dim question As String = StringDecoder.DecodeBase64Unicode("QwBvAG0AYgBpAGUAbgAgAGQAZQAgAHYAZQByAHMAaQBvAG4AcwAgAHYAbwB1AGwAZQB6AC0AdgBvAHUAcwAgAGcAYQByAGQAZQByACAAcwB1AHIAIABsAGUAIABzAGUAcgB2AGUAdQByACAALQAgADEAIAB2AGUAcgBzAGkAbwBuACAAbQBpAG4AaQBtAHUAbQAgAC0AIABwAG8AdQByACAAbABlACAAZgBpAGMAaABpAGUAcgAgAA==") & RestoreForm.FileListView.SelectedItems(0).Text & StringDecoder.DecodeBase64Unicode("IAA/AA==")
        ' The question names only the first selected item, but the version count the user enters
        ' applies to every selected item.
        Dim result As Double = InputValidator.PromptForIntegerInRange(question, StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBzAA=="), 3, 1, CDbl(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBzAFQAbwBLAGUAZQBwAA=="))))

        ' On arrondi
        Dim maxNumberOfVersions As Integer = CInt(Math.Round(result))

        ' Items are purged one at a time, so a failed read on a later item ends the loop after
        ' earlier items have already been purged.
        For Each item As ListViewItem In RestoreForm.FileListView.SelectedItems
            rc = ReadFileItemFields(item, fileId, filename, fileStatus)

            If rc = False Then
                RestoreForm.Cursor = Cursors.Arrow
                Exit Sub
            End If

            ' Items whose status equals the decoded marker are skipped, and a count of zero or
            ' less skips every item. Math.Round uses banker's rounding, so 2.5 becomes 2 and 3.5
            ' becomes 4.
            If fileStatus <> StringDecoder.DecodeBase64Unicode("UAA=") AndAlso maxNumberOfVersions > 0 Then
                Dim userId As String = UserInfos.GetLocalUsername()
                Dim userPassword As String = UserInfos.GetLocalPassword()
                Dim passphrase As String = UserInfos.GetComputerNamePassphrase(computerName)
                Dim byteFilename As Byte() = Utilities.string2byte(filename)
                ' The filename is encrypted with the per-computer passphrase and hex-encoded, so
                ' the server receives the file id and only the encrypted name.
                Dim encryptedFilename As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(passphrase, byteFilename)
                Dim encryptedFilenameHex As String = Utilities.byte2hex(encryptedFilename)

                rc = WebServices.ServerPurgeFile(userId, userPassword, fileId, encryptedFilenameHex, maxNumberOfVersions)

                ' A failure only sets the status text and the loop moves on to the next item. If
                ' every call succeeds, the in-progress message set earlier stays shown.
                If rc = False Then
                    SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAcAB1AHIAZwBlAA=="))
                End If
            End If
        Next

        RestoreForm.FileListView.Refresh()
        RestoreForm.RestoreFormProgressBar.Visible = False
        RestoreForm.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Restores each selected file into the folder resolved from the selected tree node, making one
    ''' StartRestore call per item.
    ''' </summary>
    Public Sub RestoreSelectedFiles()

        If RestoreForm.FileListView.SelectedItems.Count = 0 Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAZgBpAGMAaABpAGUAcgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        RestoreForm.Cursor = Cursors.WaitCursor
        SetStatusText(StringDecoder.DecodeBase64Unicode("TABhAG4AYwBlAG0AZQBuAHQAIABkAGUAIABsAGEAIAByAGUAcwB0AGEAdQByAGEAdABpAG8AbgAuAC4ALgA="))

        Dim fileId As Long
        Dim dirId As Long
        Dim dirPath As String = ""
        Dim dirName As String = ""
        Dim filename As String = ""
        Dim fileStatus As String = ""

        ' The folder comes from the selected tree node.
        Dim rc As Boolean = TryBuildNodePath(RestoreForm.DirTreeView.SelectedNode, dirId, dirPath, dirName)

        If rc = False Then
            RestoreForm.Cursor = Cursors.Arrow
            Exit Sub
        End If

        For Each item As ListViewItem In RestoreForm.FileListView.SelectedItems

            rc = ReadFileItemFields(item, fileId, filename, fileStatus)

            If rc = False Then
                RestoreForm.Cursor = Cursors.Arrow
                Exit Sub
            End If

            ' The file is taken from the computer chosen in the combo box.
            rc = RestoreOperations.StartRestore(dirId, dirPath, dirName, fileId, filename, RestoreForm.ComputerNameComboBox.SelectedItem.ToString())

            ' The status text is set after every file, so with several items selected only the
            ' last file's result stays visible.
            If rc = True Then
                SetStatusText(StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIAByAOkAdQBzAHMAaQBlAA=="))
            Else
                SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAcgBlAHMAdABhAHUAcgBhAHQAaQBvAG4A"))
            End If
        Next

        RestoreForm.FileListView.Refresh()
        RestoreForm.RestoreFormProgressBar.Visible = False
        RestoreForm.Cursor = Cursors.Arrow

    End Sub

End Module
End Namespace
