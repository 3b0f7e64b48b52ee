' Backs a restore screen on My.Forms.RestoreForm by filling its file and version list views from
' web-service data and starting a restore of one chosen version. PopulateServerFiles fills a file
' list for a folder node. LoadVersionList then reads the selected file row's id from sub-item 7
' and fills VersionListView. RestoreSelectedVersion needs a selected folder node, a selected file
' row and exactly one selected version row. The column order written by PopulateServerFiles is
' what ReadFileItemFields and LoadVersionList rely on.
Imports LibraryIx
Imports BackupRestore
Imports StringHelpers

Namespace BackupRestore2
    Partial Module BackupHelpers

        ''' <summary>
        ''' Fetches the folder named by node.Name and adds one row per file. It returns True on
        ''' success and False on any exception, setting the status text in both cases. The list is
        ''' cleared only after the fetch returns, so a failed call leaves the previous rows on
        ''' screen.
        ''' </summary>
        Public Function PopulateServerFiles(ByVal computerName As String, ByVal aListView As System.Windows.Forms.ListView, ByVal node As System.Windows.Forms.TreeNode) As Boolean
            Try
                SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAZABlAHAAdQBpAHMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4ALgAuAA=="))

                Dim filescoll As LibraryIx.webservice.ServerListFiles.File()
                filescoll = WebServices.ServerListFiles(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), computerName, node.Name)

                'Vider la liste:
                aListView.Items.Clear()

                ' If the service returns Nothing, the For Each throws, and the Catch reports
                ' failure and returns False.
                For Each fichier In filescoll
                    ' The passphrase depends only on computerName, so every name in this folder is
                    ' decrypted with the same key.
                    Dim passphrase As String = UserInfos.GetComputerNamePassphrase(computerName)
                    ' Each name arrives as a hex string, which is turned into bytes, decrypted,
                    ' and then converted back to text.
                    Dim fichierArray As Byte() = Utilities.hex2byte(fichier.fileName)
                    Dim fichierClear As Byte() = SymetricEncryption.decryptRijndaelWithPassPhrase(passphrase, fichierArray)
                    Dim text As String = Utilities.byte2string(fichierClear)

                    Dim item As ListViewItem
                    ' When the decrypted bytes give no text, a fixed placeholder label is shown
                    ' instead, so the row still appears.
                    If text IsNot Nothing Then
                        item = aListView.Items.Add(text)
                    Else
                        item = aListView.Items.Add(StringDecoder.DecodeBase64Unicode("PwA/AD8A"))
                    End If

                    If fichier.status = "" Then
                        item.SubItems.Add("")
                    Else
                        item.SubItems.Add(fichier.status)
                    End If
                    ' Sub-items follow a fixed order: 1 status, 2 size, 3 modified, 4 created, 5
                    ' version number, 6 version id, 7 file id. The readers below index into this
                    ' order.
                    item.SubItems.Add(Utilities.FormatFileSize(fichier.fileLen))
                    ' Unparseable dates get an empty cell instead of reaching CDate, so one bad
                    ' value does not abort the whole listing.
                    If Not IsDate(fichier.dateTimeModified) Then
                        item.SubItems.Add("")
                    Else
                        item.SubItems.Add(CDate(fichier.dateTimeModified))
                    End If
                    If Not IsDate(fichier.dateTimeCreated) Then
                        item.SubItems.Add("")
                    Else
                        item.SubItems.Add(CDate(fichier.dateTimeCreated))
                    End If
                    item.SubItems.Add(fichier.versionNumber)
                    item.SubItems.Add(fichier.versionId)
                    item.SubItems.Add(fichier.fileId)
                Next
                aListView.Sort()

                SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkALgA="))

                Return True
            Catch ex As Exception
                SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAZABlAHAAdQBpAHMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4A"))
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Copies name (sub-item 0), status (1) and id (7) from a file row. The implicit conversion
        ''' of the text to Int64 throws on non-numeric text, and a missing sub-item also throws.
        ''' Either case returns False.
        ''' </summary>
        Private Function ReadFileItemFields(ByVal item As ListViewItem, ByRef fileId As Int64, ByRef fileName As String, ByRef fileStatus As String) As Boolean
            Try
                fileId = item.SubItems(7).Text
                fileName = item.SubItems(0).Text
                fileStatus = item.SubItems(1).Text
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Restaurer un fichier qui a préalablement été sélectionné.
        ''' </summary>
        ''' <remarks>Fonction ayant pour but d'exécuter la restauration
        ''' d'un fichier "déjà sauvegardé" (référencé sur nos serveurs).</remarks>
        Public Sub RestoreSelectedVersion(ByVal computerName As String)
            ' This check runs before the cursor is changed, so this early return has nothing to
            ' reset.
            If My.Forms.RestoreForm.VersionListView.SelectedItems.Count <> 1 Then
                MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAcwBlAHUAbAAgAGYAaQBjAGgAaQBlAHIA"), MsgBoxStyle.Exclamation)
                Return
            End If

            My.Forms.RestoreForm.Cursor = Cursors.WaitCursor 'Curseur Sablier
            SetStatusText(StringDecoder.DecodeBase64Unicode("TABhAG4AYwBlAG0AZQBuAHQAIABkAGUAIABsAGEAIAByAGUAcwB0AGEAdQByAGEAdABpAG8AbgAuAC4ALgA="))

            Try
                Dim folderId As Int64
                Dim folderPath As String = ""
                Dim folderName As String = ""
                ' Returns early when no folder path can be built for the selected node. The status
                ' keeps its "in progress" text, and Finally still restores the cursor.
                If Not TryBuildNodePath(My.Forms.RestoreForm.DirTreeView.SelectedNode, folderId, folderPath, folderName) Then Return

                Dim fileId As Int64
                Dim fileName As String = ""
                Dim fileStatus As String = ""
                ' OrElse stops before SelectedItems(0) is read when no file is selected.
                If My.Forms.RestoreForm.FileListView.SelectedItems.Count = 0 OrElse Not ReadFileItemFields(My.Forms.RestoreForm.FileListView.SelectedItems(0), fileId, fileName, fileStatus) Then Return

                Dim versionId As Int64 = 0
                Dim compression As String = ""
                Dim fileHashCode As String = ""
                Dim numberOfBlocks As Integer
                ' Reads the version id, compression, hash and block count from the selected
                ' version row.
                If Not ReadItemFields(My.Forms.RestoreForm.VersionListView.SelectedItems(0), versionId, compression, fileHashCode, numberOfBlocks) Then Return

                If Not RestoreOperations.ChooseRestoreTarget(folderPath, fileName) Then
                    SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAYwByAOkAYQB0AGkAbwBuACAAZAB1ACAAZgBpAGMAaABpAGUAcgAgAHMAdQByACAAbABlACAAUABDAA=="))
                    Return
                End If

                My.Forms.RestoreForm.Cursor = Cursors.WaitCursor 'Curseur Sablier

                ' The result of the restore is reported only through the status text. Exceptions
                ' are not caught here and pass to the caller.
                Dim response As Boolean = RestoreOperations.RestoreFileVersion(computerName, fileName, folderPath, versionId, fileHashCode, numberOfBlocks, compression)
                If response Then
                    SetStatusText(StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIAByAOkAdQBzAHMAaQBlAA=="))
                Else
                    SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAcgBlAHMAdABhAHUAcgBhAHQAaQBvAG4A"))
                End If
            Finally
                ' Runs on every exit, including the early returns above, so the wait cursor never
                ' stays on.
                My.Forms.RestoreForm.Cursor = Cursors.Arrow 'Curseur Normal
            End Try

        End Sub

        ''' <summary>
        ''' Does nothing unless exactly one file row is selected. CLng throws, uncaught here, if
        ''' sub-item 7 is not numeric.
        ''' </summary>
        Public Sub LoadVersionList(ByVal computerName As String)

            If My.Forms.RestoreForm.FileListView.SelectedItems.Count <> 1 Then Return

            SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAdgBlAHIAcwBpAG8AbgBzAC4ALgAuAA=="))
            Dim fileId As Int64 = CLng(My.Forms.RestoreForm.FileListView.SelectedItems(0).SubItems(7).Text)
            ' Fills VersionListView with the versions of the file id read from sub-item 7.
            PopulateServerList(computerName, fileId, My.Forms.RestoreForm.VersionListView)

            ' Afficher tous les éléments:
            '   Grille
            My.Forms.RestoreForm.VersionListView.View = View.Details
            SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkA"))
        End Sub

    End Module
End Namespace
