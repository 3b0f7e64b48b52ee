' Runs the trash window for deleted backup files. It fills the window's list view with deleted
' files fetched from the backup web service. It can also restore the selected file, or erase every
' deleted file after the user confirms. LoadDeletedFiles resets the status bar, builds the columns
' and calls LoadServerDeletedFiles, which decrypts each hex-encoded, passphrase-encrypted
' directory and file name before adding a row. UndeleteSelectedFile reads the id and name back out
' of the selected row, encrypts the name the same way, asks the server to restore it and reloads
' the list. Every routine works on the shared default instances of TrashForm and RestoreForm.
Namespace DeletedFilesBackup
Module TrashFormHelper

    '---------------------------------------------------------------------------
    Public Sub SetStatusText(ByVal text As String)
        My.Forms.TrashForm.TrashFormToolStripStatusLabel.Text = text
        ' Refresh repaints the form at once, so the new text shows even while the calling code
        ' keeps the UI thread busy with synchronous web calls.
        My.Forms.TrashForm.Refresh()
    End Sub

    '---------------------------------------------------------------------------
    Public Sub InitProgressBar(ByVal max As Integer)
        ' Minimum is set to zero first, so the bar always counts up from zero. A negative max makes
        ' the Maximum setter throw.
        My.Forms.TrashForm.TrashFormProgressBar.Minimum = 0
        My.Forms.TrashForm.TrashFormProgressBar.Maximum = max
        ' With Step at 1, each PerformStep call advances the bar by exactly one unit, so max should
        ' be the number of items to process.
        My.Forms.TrashForm.TrashFormProgressBar.Step = 1
        ' Value is reset after Maximum is set, so a bar left over from an earlier run starts empty
        ' again.
        My.Forms.TrashForm.TrashFormProgressBar.Value = 0
        My.Forms.TrashForm.TrashFormProgressBar.Visible = True
    End Sub

    '---------------------------------------------------------------------------
    Public Sub LoadDeletedFiles(ByVal computerName As String)
        SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzAC4ALgAuAA=="))
        ' The bar is hidden because loading the list reports progress only through status text.
        My.Forms.TrashForm.TrashFormProgressBar.Visible = False
        ' Columns are cleared and rebuilt on each load, so calling this routine again after a
        ' restore does not duplicate them.
        SetupListViewColumns(My.Forms.TrashForm.DeletedFileListView)
        If LoadServerDeletedFiles(computerName, My.Forms.TrashForm.DeletedFileListView) Then
            SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkA"))
        Else
            ' LoadServerDeletedFiles has already set its own status through another module's
            ' routine, and this message then replaces it on the trash form.
            SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAcwB1AHAAcAByAGkAbQDpAHMAIABkAGUAcAB1AGkAcwAgAGwAZQAgAHMAZQByAHYAZQB1AHIALgA="))
        End If
    End Sub

    '---------------------------------------------------------------------------
    Private Sub SetupListViewColumns(ByVal lv As ListView)
        lv.Columns.Clear()
        lv.MultiSelect = False
        lv.BorderStyle = BorderStyle.Fixed3D
        lv.FullRowSelect = True
        lv.View = View.Details
        ' Only five visible columns are defined, while each row carries seven cells. The file id
        ' and directory id cells at indexes 5 and 6 have no column, so they stay hidden but can
        ' still be read from the item.
        lv.Columns.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("TgBvAG0A"), 300, HorizontalAlignment.Left)
        lv.Columns.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("UgDpAHAAZQByAHQAbwBpAHIAZQA="), 200, HorizontalAlignment.Left)
        lv.Columns.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGkAbQDpACAAbABlAA=="), 120, HorizontalAlignment.Left)
        lv.Columns.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("VABhAGkAbABsAGUA"), 50, HorizontalAlignment.Right)
        lv.Columns.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("TQBvAGQAaQBmAGkA6QAgAGwAZQA="), 120, HorizontalAlignment.Right)
    End Sub

    '---------------------------------------------------------------------------
    Private Function LoadServerDeletedFiles(ByVal computerName As String, ByVal lv As ListView) As Boolean
        Try
            Dim data As LibraryIx.webservice.ServerListDeletedFiles.DeletedFile()
            Dim di As LibraryIx.webservice.ServerListDeletedFiles.DeletedFile
            Dim directoryPwd As String
            Dim fileName As String
            Dim lvi As ListViewItem
            Dim bte() As Byte
            ' This status call goes through BackupRestore2.BackupHelpers, not this module's
            ' SetStatusText.
            BackupRestore2.BackupHelpers.SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAZABlAHAAdQBpAHMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4A"))
            ' The server is queried for the computer named in the RestoreForm combo box, while
            ' names are decrypted with the passphrase for computerName.
            data = LibraryIx.WebServices.ServerListDeletedFiles(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword, My.Forms.RestoreForm.ComputerNameComboBox.Text)
            ' The list is emptied before the loop, so a failure partway through leaves only the
            ' rows added before the exception.
            lv.Items.Clear()
            For Each di In data
                ' directoryPwd first holds the passphrase and is then overwritten with the
                ' decrypted directory name. fileName is reused the same way in the next block.
                directoryPwd = LibraryIx.UserInfos.GetComputerNamePassphrase(computerName)
                bte = LibraryIx.Utilities.hex2byte(di.dirName)
                bte = LibraryIx.SymetricEncryption.decryptRijndaelWithPassPhrase(directoryPwd, bte)
                directoryPwd = LibraryIx.Utilities.byte2string(bte)
                fileName = LibraryIx.UserInfos.GetComputerNamePassphrase(computerName)
                bte = LibraryIx.Utilities.hex2byte(di.fileName)
                bte = LibraryIx.SymetricEncryption.decryptRijndaelWithPassPhrase(fileName, bte)
                fileName = LibraryIx.Utilities.byte2string(bte)
                lvi = lv.Items.Add(fileName)
                lvi.SubItems.Add(directoryPwd)
                ' IsDate guards CDate, which would throw on text it cannot parse. An empty cell is
                ' added instead so later cells keep their positions. For example, a bad status
                ' date still leaves the length at index 3 and the file id at index 5.
                If IsDate(di.dateTimeStatus) Then
                    lvi.SubItems.Add(CStr(CDate(di.dateTimeStatus)))
                Else
                    lvi.SubItems.Add("")
                End If
                lvi.SubItems.Add(CStr(di.fileLen))
                If IsDate(di.dateTimeModified) Then
                    lvi.SubItems.Add(CStr(CDate(di.dateTimeModified)))
                Else
                    lvi.SubItems.Add("")
                End If
                lvi.SubItems.Add(CStr(di.fileId))
                lvi.SubItems.Add(CStr(di.dirId))
            Next
            ' Sort orders the rows by the list view's current Sorting setting or item sorter.
            lv.Sort()
            BackupRestore2.BackupHelpers.SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkALgA="))
            Return True
        Catch
            BackupRestore2.BackupHelpers.SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAcwB1AHAAcAByAGkAbQDpAHMAIABkAGUAcAB1AGkAcwAgAGwAZQAgAHMAZQByAHYAZQB1AHIALgA="))
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' effacement physique de tous les fichiers
    Public Function ConfirmAndEraseDeletedFiles() As Boolean

        Try

            ' An OkCancel box is shown first, and the server is contacted only when the user picks
            ' OK.
            Dim msg As MsgBoxResult = MsgBox(StringHelpers.StringDecoder.DecodeBase64Unicode("QQBUAFQARQBOAFQASQBPAE4AIAA6ACAAdgBvAHUAcwAgAGEAbABsAGUAegAgAGQA6QBmAGkAbgBpAHQAaQB2AGUAbQBlAG4AdAAgAGUAZgBmAGEAYwBlAHIAIABsAGUAcwAgAGYAaQBjAGgAZQByAHMAIABkAGUAIABsAGEAIABjAG8AcgBiAGUAaQBsAGwAZQAuACAAVQBuAGUAIABmAG8AaQBzACAAbABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABlAGYAZgBhAGMA6QBzACwAIABpAGwAIABlAHMAdAAgAGkAbQBwAG8AcwBzAGkAYgBsAGUAIABkAGUAIABsAGUAcwAgAHIA6QBjAHUAcADpAHIAZQByAC4ADQANAEUAdABlAHMAIAB2AG8AdQBzACAAcwD7AHIAIABkAGUAIAB2AG8AdQBsAG8AaQByACAAYwBvAG4AdABpAG4AdQBlAHIAIAA/ACAA"), MsgBoxStyle.OkCancel, StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))
            If msg = MsgBoxResult.Ok Then
                ' The server's own result is returned after it erases the deleted files for the
                ' computer named in the RestoreForm combo box.
                Return LibraryIx.WebServices.ServerEraseDeletedFiles(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword, My.Forms.RestoreForm.ComputerNameComboBox.Text)
            End If
            ' A cancelled dialog still counts as success, because nothing was attempted.
            Return True

        Catch
            ' A failure in the dialog or in the web call returns False.
            Return False
        End Try

    End Function

    '---------------------------------------------------------------------------
    ' true en cas de succès
    Private Function GetListViewItemInfo(ByVal lvi As ListViewItem, ByRef fileId As Long, ByRef pathname As String) As Boolean
        Try
            With lvi.SubItems(5)
                ' Index 5 is the file id cell written by LoadServerDeletedFiles. CLng throws on
                ' empty or non-numeric text, which makes this method return False.
                fileId = CLng(.Text)
            End With
            With lvi.SubItems(0)
                ' Cell 0 is the item's own text, the decrypted file name, with no directory part.
                pathname = .Text
            End With
            Return True
        Catch
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' restaure le fichier sélectionné de la corbeille, puis recharge la liste
    Public Sub UndeleteSelectedFile(ByVal computerName As String)
        Dim fileId As Long
        Dim pathname As String = ""
        ' OrElse skips SelectedItems(0) when nothing is selected, so an empty selection never
        ' indexes an empty collection.
        If My.Forms.TrashForm.DeletedFileListView.SelectedItems.Count = 0 OrElse Not GetListViewItemInfo(My.Forms.TrashForm.DeletedFileListView.SelectedItems(0), fileId, pathname) Then
            MsgBox(StringHelpers.StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAZgBpAGMAaABpAGUAcgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' As elsewhere, the server receives the file name encrypted with the passphrase and hex-encoded.
        Dim bte() As Byte = LibraryIx.SymetricEncryption.encryptRijndaelWithPassPhrase(LibraryIx.UserInfos.GetComputerNamePassphrase(computerName), LibraryIx.Utilities.string2byte(pathname))
        Dim rc As Integer = LibraryIx.WebServices.ServerUndeleteFile(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword, computerName, fileId, LibraryIx.Utilities.byte2hex(bte))
        ' The list is reloaded whether or not the restore worked. The error status is set
        ' afterwards because LoadDeletedFiles overwrites the status text.
        LoadDeletedFiles(computerName)
        ' Any non-zero return code from the server is treated as a failed restore.
        If rc <> 0 Then SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAcgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIABkAHUAIABmAGkAYwBoAGkAZQByAA=="))
    End Sub

End Module

End Namespace
