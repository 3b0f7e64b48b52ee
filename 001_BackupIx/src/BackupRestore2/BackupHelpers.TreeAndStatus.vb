Imports BackupIx
Imports LibraryIx
Imports StringHelpers

Namespace BackupRestore2
Partial Module BackupHelpers

    ''' <summary>
    ''' A folder node holds its server folder id in Name, so the computer node, a node renamed
    ''' DELETED and Nothing give False. path is the clear names from the top folder down to the
    ''' node, joined by "\"; name is the node's own clear name.
    ''' </summary>
    Public Function TryBuildNodePath(ByVal node As TreeNode, ByRef dirId As Long, ByRef path As String, ByRef name As String) As Boolean
        If node Is Nothing OrElse node.Parent Is Nothing OrElse Not Long.TryParse(node.Name, dirId) Then Return False
        name = node.Text
        path = node.Text
        Dim parent As TreeNode = node.Parent
        Do While parent.Parent IsNot Nothing
            path = parent.Text & StringDecoder.DecodeBase64Unicode("XAA=") & path
            parent = parent.Parent
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Fills the tree with the computer's folders on the server: a computer node, under it the
    ''' folders whose parent is not listed (the drives), and each other folder under its parent.
    ''' Names arrive as hex of the name encrypted with the computer's passphrase.
    ''' </summary>
    Public Function LoadServerTree(ByVal treeView As TreeView, ByVal computerName As String) As Boolean
        Try
            Dim dirs As LibraryIx.webservice.ServerListDir.Directory() = WebServices.ServerListDir(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), computerName)
            Dim passphrase As String = UserInfos.GetComputerNamePassphrase(computerName)
            Dim computerNode As TreeNode = treeView.Nodes.Add(computerName, computerName, StringDecoder.DecodeBase64Unicode("YwBvAG0AcAB1AHQAZQByAA=="), StringDecoder.DecodeBase64Unicode("YwBvAG0AcAB1AHQAZQByAA=="))
            Dim nodes As New Dictionary(Of Long, TreeNode)
            For Each dir As LibraryIx.webservice.ServerListDir.Directory In dirs
                nodes(dir.dirId) = New TreeNode(Utilities.byte2string(SymetricEncryption.decryptRijndaelWithPassPhrase(passphrase, Utilities.hex2byte(dir.dirName))))
                nodes(dir.dirId).Name = CStr(dir.dirId)
                nodes(dir.dirId).ImageKey = StringDecoder.DecodeBase64Unicode("YwBsAG8AcwBlAGQARgBvAGwAZABlAHIA")
                nodes(dir.dirId).SelectedImageKey = StringDecoder.DecodeBase64Unicode("bwBwAGUAbgBGAG8AbABkAGUAcgA=")
            Next
            For Each dir As LibraryIx.webservice.ServerListDir.Directory In dirs
                If nodes.ContainsKey(dir.parentDirId) Then
                    nodes(dir.parentDirId).Nodes.Add(nodes(dir.dirId))
                Else
                    nodes(dir.dirId).ImageKey = StringDecoder.DecodeBase64Unicode("ZAByAGkAdgBlAA==")
                    nodes(dir.dirId).SelectedImageKey = StringDecoder.DecodeBase64Unicode("ZAByAGkAdgBlAA==")
                    computerNode.Nodes.Add(nodes(dir.dirId))
                End If
            Next
            computerNode.Expand()
            Return True
        Catch ex As Exception
            SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAcgDpAHAAZQByAHQAbwBpAHIAZQBzACAAZABlAHAAdQBpAHMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4A"))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives the selected files the status: "D" deletes them, "P" protects them, "" unprotects
    ''' them. The list is then reloaded to show the new status.
    ''' </summary>
    Public Sub ChangeSelectedFileStatus(ByVal computerName As String, ByVal status As String)
        If RestoreForm.FileListView.SelectedItems.Count = 0 Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAZgBpAGMAaABpAGUAcgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        RestoreForm.Cursor = Cursors.WaitCursor
        Dim fileId As Int64
        Dim filename As String = ""
        Dim fileStatus As String = ""
        Dim failed As Boolean = False

        For Each item As ListViewItem In RestoreForm.FileListView.SelectedItems
            If Not ReadFileItemFields(item, fileId, filename, fileStatus) Then Exit For

            Dim userId As String = UserInfos.GetLocalUsername()
            Dim userPassword As String = UserInfos.GetLocalPassword()
            ' As for the purge, the server only receives the file name encrypted and hex-encoded.
            Dim encryptedFilename As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(UserInfos.GetComputerNamePassphrase(computerName), Utilities.string2byte(filename))
            Dim encryptedFilenameHex As String = Utilities.byte2hex(encryptedFilename)
            Dim rc As Integer
            Select Case status
                Case StringDecoder.DecodeBase64Unicode("RAA=")
                    rc = WebServices.ServerDeleteFile(userId, userPassword, computerName, fileId, encryptedFilenameHex)
                Case StringDecoder.DecodeBase64Unicode("UAA=")
                    rc = WebServices.ServerProtectFile(userId, userPassword, computerName, fileId, encryptedFilenameHex)
                Case Else
                    rc = WebServices.ServerUnprotectFile(userId, userPassword, computerName, fileId, encryptedFilenameHex)
            End Select
            If rc <> 0 Then failed = True
        Next

        RefreshFileList(computerName)
        If failed Then SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAbQBvAGQAaQBmAGkAYwBhAHQAaQBvAG4AIABkAHUAIABmAGkAYwBoAGkAZQByAA=="))
        RestoreForm.Cursor = Cursors.Arrow
    End Sub

End Module
End Namespace
