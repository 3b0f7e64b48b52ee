Imports LibraryIx
Imports StringHelpers
Imports ConfigurationViews
Imports BackupRestore2
Imports BackupIx

Namespace BackupRestore
Module RestoreOperations
#Region "Restore"
    ''' <summary>
    ''' Returns False only when the folder pick is cancelled, the top-level restore fails, or an
    ''' exception is raised. Failures in individual files or subfolders further down are only
    ''' logged.
    ''' </summary>
    Public Function RestoreBackup(ByVal remoteDir As String, ByVal remoteDirId As Long, ByVal localDir As String, ByVal deviceName As String) As Boolean
        Try
            If Not SelectRestoreDirectory(localDir) Then
                Return False
            End If
            ' The device name is appended as a last path component only when the chosen folder
            ' doesn't already end with it, so picking the device's own folder doesn't nest it
            ' twice. If deviceName is Nothing, reading its Length throws and the Catch returns
            ' False.
            If Right(localDir, deviceName.Length) <> deviceName Then
                Dim ext As String = "XAA="
                Dim texte As String = StringDecoder.DecodeBase64Unicode(ext)
                localDir = localDir + texte + deviceName
            End If
            Dim localUsername As String = UserInfos.GetLocalUsername
            Dim localPassword As String = UserInfos.GetLocalPassword
            Dim remoteDirs As webservice.ServerListDir.Directory() = WebServices.ServerListDir(localUsername, localPassword, remoteDir)
            ' Passing True here makes RestoreFiles ask before overwriting any local file that
            ' already exists.
            If Not RestoreDirectories(remoteDirs, True, remoteDir, remoteDirId, localDir) Then
                Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZAB1ACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA==") + deviceName)
                Return False
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    Private Function SelectRestoreDirectory(ByRef selectedRestoreDir As String) As Boolean
        Try
            Dim rationnalRestoreDir As String = ""
            Dim ext As String = "UwDpAGwAZQBjAHQAaQBvAG4AbgBlAHoAIABsAGUAIAByAOkAcABlAHIAdABvAGkAcgBlACAAbwD5ACAAbABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABzAGUAcgBvAG4AdAAgAHIAZQBzAHQAYQB1AHIA6QBzAA=="
            Dim texte As String = StringDecoder.DecodeBase64Unicode(ext)
            ' The current localDir is offered as the starting folder. On cancel localDir is left
            ' unchanged and the restore is abandoned.
            If SettingsBinder.BrowseForFolder(texte, selectedRestoreDir, rationnalRestoreDir) Then
                selectedRestoreDir = rationnalRestoreDir
                Return True
            Else
                Return False
            End If
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' dir is the server path, used for the listings and the name passphrase. remoteDir is the
    ''' local folder being filled.
    ''' </summary>
    Private Function RestoreDirectories(ByVal remoteDirs() As webservice.ServerListDir.Directory, ByVal backupSelected As Boolean, ByVal dir As String, ByVal parentDirId As Long, ByVal remoteDir As String) As Boolean
        Try
            ' An existing local folder is reused as it is. Only a missing one is created.
            If Not IO.Directory.Exists(remoteDir) Then
                If IO.Directory.CreateDirectory(remoteDir) Is Nothing Then
                    Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAGMAcgDpAGUAcgAgAGwAZQAgAHIA6QBwAGUAcgB0AG8AaQByAGUAIAA=") + remoteDir)
                    Return False
                End If
            End If
            Utilities.Log(StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABkAHUAIAByAOkAcABlAHIAdABvAGkAcgBlACAA") + remoteDir)
            ' A file failure is only logged, so the subfolders below are still restored.
            If Not RestoreFiles(backupSelected, dir, parentDirId, remoteDir) Then
                Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIABkAGUAcwAgAGYAaQBjAGgAaQBlAHIAcwAgAGQAdQAgAHIA6QBwAGUAcgB0AG8AaQByAGUAIAA=") + remoteDir)
            End If
            For Each childDir As webservice.ServerListDir.Directory In remoteDirs
                ' The same flat array is passed down at every level. Only entries whose
                ' parentDirId matches this level are handled, and recursing with childDir.dirId
                ' walks one level deeper.
                If childDir.parentDirId <> parentDirId Then
                    Continue For
                End If
                ' Names are stored as hex text of Rijndael ciphertext. An exception while
                ' decrypting ends this whole level through the Catch, and the function returns
                ' False.
                Dim clearDirName As String = Utilities.byte2string(SymetricEncryption.decryptRijndaelWithPassPhrase(UserInfos.GetComputerNamePassphrase(dir), Utilities.hex2byte(childDir.dirName)))
                ' Decrypted names come from the server. Any name that isn't a single plain
                ' component is skipped without logging, so nothing is written outside localDir.
                If Not IsSinglePathComponent(clearDirName) Then
                    Continue For
                End If
                Dim ext As String = "XAA="
                Dim texte As String = StringDecoder.DecodeBase64Unicode(ext)
                ' A failed subfolder is logged and the loop moves on to its siblings. This level
                ' still returns True.
                If Not RestoreDirectories(remoteDirs, backupSelected, dir, childDir.dirId, remoteDir + texte + clearDirName) Then
                    Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZAB1ACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA==") + remoteDir)
                End If
            Next
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' restoreFilesDone decides whether an existing local file is overwritten only after a Yes, or
    ''' always.
    ''' </summary>
    Private Function RestoreFiles(ByVal restoreFilesDone As Boolean, ByVal remoteDir As String, ByVal remoteDirId As Long, ByVal localDir As String) As Boolean
        Dim numberOfBlocks As Integer
        Dim selectedVersion As Long
        Try
            Dim remoteFiles As webservice.ServerListFiles.File() = WebServices.ServerListFiles(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), remoteDir, remoteDirId)
            Dim clearFileName As String = ""
            Dim remoteFileCompression As String = ""
            Dim remoteFileEncryption As String = ""
            Dim remoteFileHash As String = ""
            Dim overwriteAnswer As MsgBoxResult
            For Each remoteFile As webservice.ServerListFiles.File In remoteFiles
                ' Compute file name
                Dim serverFileId As Long = remoteFile.fileId
                ' The passphrase depends on the server path, so names must be decrypted with the
                ' same path they were listed under.
                clearFileName = Utilities.byte2string(SymetricEncryption.decryptRijndaelWithPassPhrase(UserInfos.GetComputerNamePassphrase(remoteDir), Utilities.hex2byte(remoteFile.fileName)))
                If Not IsSinglePathComponent(clearFileName) Then
                    Continue For
                End If
                ' The ByRef outputs are set only on success. On failure the file is skipped, so
                ' values left over from the previous file are never used for this one.
                If LoadVersionInfo(remoteDir, serverFileId, selectedVersion, remoteFileCompression, remoteFileEncryption, remoteFileHash, numberOfBlocks) Then
                    If restoreFilesDone Then
                        Dim ext As String = "XAA="
                        Dim texte As String = StringDecoder.DecodeBase64Unicode(ext)
                        Dim clearLocalFilePath As String = localDir + texte + clearFileName
                        If IO.File.Exists(clearLocalFilePath) Then
                            ext = "TABlACAAZgBpAGMAaABpAGUAcgAgAA=="
                            texte = StringDecoder.DecodeBase64Unicode(ext)
                            ext = "IABlAHgAaQBzAHQAZQAuACAAVgBvAHUAbABlAHoALQB2AG8AdQBzACAAbAAnAOkAYwByAGEAcwBlAHIAIABhAHYAZQBjACAAbABlACAAZgBpAGMAaABpAGUAcgAgAHIAZQBzAHQAYQB1AHIA6QAgAD8A"
                            Dim texteaffich3 As String = StringDecoder.DecodeBase64Unicode(ext)
                            Dim treMessage As String = texte + clearFileName + texteaffich3
                            ext = "QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"
                            texte = StringDecoder.DecodeBase64Unicode(ext)
                            ' Answering No skips only this file. The loop carries on with the
                            ' rest.
                            overwriteAnswer = MsgBox(treMessage, MsgBoxStyle.YesNo, texte)
                            If overwriteAnswer = MsgBoxResult.Yes Then
                                ' The result of the restore is not checked here, so a failed file
                                ' never makes RestoreFiles return False.
                                RestoreFileVersion(remoteDir, clearFileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression)
                            End If
                        Else
                            RestoreFileVersion(remoteDir, clearFileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression)
                        End If
                    Else
                        RestoreFileVersion(remoteDir, clearFileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression)
                    End If
                End If
            Next
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Rejects Nothing or empty names, and names made only of dots and spaces. Windows drops
    ''' trailing dots and spaces, so "." or ".." would point at the same or the parent folder. It
    ''' also rejects any character that is invalid in a file name, which includes the directory
    ''' separators.
    ''' </summary>
    Private Function IsSinglePathComponent(ByVal name As String) As Boolean
        If String.IsNullOrEmpty(name) Then
            Return False
        End If
        If name.TrimEnd("."c, " "c).Length = 0 Then
            Return False
        End If
        Return name.IndexOfAny(IO.Path.GetInvalidFileNameChars()) < 0
    End Function

    Public Function StartRestore(ByVal serverVersionId As Long, ByVal fileDir As String, ByVal fileName As String, ByVal fileDirId As Long, ByVal localDir As String, ByVal deviceName As String) As Boolean
        Dim numberOfBlocks As Integer
        Dim selectedVersion As Long
        Try
            Dim remoteFileCompression As String = ""
            Dim remoteFileEncryption As String = ""
            Dim remoteFileHash As String = ""
            ' Version info is fetched before any dialog, so a file with no versions fails without
            ' prompting.
            If Not LoadVersionInfo(deviceName, fileDirId, selectedVersion, remoteFileCompression, remoteFileEncryption, remoteFileHash, numberOfBlocks) Then
                Return False
            End If
            ' Restore file
            If Not ChooseRestoreTarget(fileName, localDir) Then
                Return False
            End If
            If Not RestoreFileVersion(deviceName, localDir, fileName, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression) Then
                Return False
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The two ByRef parameters come back crossed. selectedDirName gets the file name part and
    ''' selectedFileName gets the folder part. StartRestore depends on this order.
    ''' </summary>
    Public Function ChooseRestoreTarget(ByRef selectedFileName As String, ByRef selectedDirName As String) As Boolean
        Try
            RestoreForm.RestoreSaveFileDiaLog.Filter = StringDecoder.DecodeBase64Unicode("QQBsAGwAIABmAGkAbABlAHMAIAAoACoALgAqACkAfAAqAC4AKgA=")
            RestoreForm.RestoreSaveFileDiaLog.FilterIndex = 1
            RestoreForm.RestoreSaveFileDiaLog.RestoreDirectory = False
            RestoreForm.RestoreSaveFileDiaLog.CreatePrompt = False
            RestoreForm.RestoreSaveFileDiaLog.CheckFileExists = False
            ' The dialog's own prompts are turned off because the loop below asks about existing
            ' files and missing folders itself.
            RestoreForm.RestoreSaveFileDiaLog.OverwritePrompt = False
            RestoreForm.RestoreSaveFileDiaLog.InitialDirectory = selectedFileName
            RestoreForm.RestoreSaveFileDiaLog.FileName = selectedDirName
            Dim errorMessage As Boolean = False
            Dim DRESULT As MsgBoxResult
            ' The loop ends only when errorMessage is True. That happens on cancel, when an
            ' existing file is confirmed, when a missing folder is created, or when the folder
            ' already exists. An empty result, or declining either prompt, shows the dialog again.
            Do
                If RestoreForm.RestoreSaveFileDiaLog.ShowDialog() <> DialogResult.OK Then
                    ' Cancel still returns True but leaves the name empty. RestoreFileVersion then
                    ' returns False because the file name is empty.
                    selectedDirName = ""
                    errorMessage = True
                Else
                    selectedDirName = Utilities.GetFileName(RestoreForm.RestoreSaveFileDiaLog.FileName)
                    selectedFileName = Utilities.GetFilePath(RestoreForm.RestoreSaveFileDiaLog.FileName)
                    If selectedDirName = "" Or selectedFileName = "" Then
                        Dim ext As String = "QQB0AHQAZQBuAHQAaQBvAG4ALAAgAHYAbwB1AHMAIABuACcAYQB2AGUAegAgAHAAYQBzACAAaQBuAGQAaQBxAHUA6QAgAHUAbgAgAG4AbwBtACAAZABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAG8AdQAgAGQAZQAgAGYAaQBjAGgAaQBlAHIAIAB2AGEAbABpAGQAZQAuAA=="
                        Dim ext2 As String = "QQB0AHQAZQBuAHQAaQBvAG4A"
                        MsgBox(StringDecoder.DecodeBase64Unicode(ext), MsgBoxStyle.Exclamation, StringDecoder.DecodeBase64Unicode(ext2))
                        errorMessage = False
                    ElseIf IO.File.Exists(RestoreForm.RestoreSaveFileDiaLog.FileName) Then
                        Dim ext As String = "QQB0AHQAZQBuAHQAaQBvAG4AIABsAGUAIABmAGkAYwBoAGkAZQByACAAZQB4AGkAcwB0AGUAIABkAOkAagDgACwAIAB2AG8AdQBsAGUAegAtAHYAbwB1AHMAIABsACcA6QBjAHIAYQBzAGUAcgAgAD8A"
                        Dim ext2 As String = "QQB0AHQAZQBuAHQAaQBvAG4A"
                        DRESULT = MsgBox(StringDecoder.DecodeBase64Unicode(ext), MsgBoxStyle.YesNo, StringDecoder.DecodeBase64Unicode(ext2))
                        If DRESULT = MsgBoxResult.Yes Then
                            errorMessage = True
                        Else
                            errorMessage = False
                        End If
                    ElseIf Not IO.Directory.Exists(selectedFileName) Then
                        Dim texte As String = StringDecoder.DecodeBase64Unicode("TABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA==")
                        Dim texteaffich3 As String = StringDecoder.DecodeBase64Unicode("IABuACcAZQB4AGkAcwB0AGUAIABwAGEAcwAuACAAVgBvAHUAbABlAHoALQB2AG8AdQBzACAAcQB1ACcAaQBsACAAcwBvAGkAdAAgAGMAcgDpAOkAIABhAHUAdABvAG0AYQB0AGkAcQB1AGUAbQBlAG4AdAAgAD8A")
                        Dim ext2 As String = "QQB0AHQAZQBuAHQAaQBvAG4A"
                        DRESULT = MsgBox(texte + selectedFileName + texteaffich3, MsgBoxStyle.YesNo, StringDecoder.DecodeBase64Unicode(ext2))
                        If DRESULT = MsgBoxResult.Yes Then
                            IO.Directory.CreateDirectory(selectedFileName)
                            errorMessage = True
                        Else
                            errorMessage = False
                        End If
                    Else
                        errorMessage = True
                    End If
                End If
            Loop Until errorMessage
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function RestoreFileVersion(ByVal remoteDir As String, ByVal fileName As String, ByVal curLocalDir As String, ByVal serverVersionId As Long, ByVal remoteFileHash As String, ByVal numberOfBlocks As Integer, ByVal compression As String) As Boolean
        Try
            ' An empty name is the result of a cancelled save dialog.
            If fileName = "" Then
                Return False
            End If
            ' The bar's range equals the block count, and each progress event advances it by one.
            BackupHelpers.InitializeProgressBar(numberOfBlocks)
            BackupHelpers.SetStatusText(StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIABkAHUAIABmAGkAYwBoAGkAZQByACAA") + fileName)
            ' A fresh engine is created for each file. Assigning it to the WithEvents field moves
            ' the handler onto the new instance.
            currentRestoreEngine = New LibraryIx.RestoreEngine()
            currentRestoreEngine.fileName = fileName
            currentRestoreEngine.fileDir = curLocalDir
            currentRestoreEngine.serverVersionId = serverVersionId
            currentRestoreEngine.fileVersionHash = remoteFileHash
            currentRestoreEngine.numberOfBlocks = numberOfBlocks
            currentRestoreEngine.compression = compression
            Dim restoreOk As Boolean = CBool(currentRestoreEngine.RestoreFile(remoteDir))
            ' The bar is hidden only on a normal return. An exception skips this line.
            RestoreForm.RestoreFormProgressBar.Visible = False
            Return restoreOk
        Catch
            Return False
        End Try
    End Function

    Public Function LoadVersionInfo(ByVal remoteDir As String, ByVal serverVersionId As Long, ByRef selectedVersion As Long, ByRef compression As String, ByRef encryption As String, ByRef fileHashCode As String, ByRef numberOfBlocks As Integer) As Boolean
        Try
            Dim version As webservice.ServerListVersions.Version = FindLatestVersion(serverVersionId, remoteDir)
            If version Is Nothing Then
                Return False
            End If
            ' versionId is what is handed on for download. versionNumber is used only to choose
            ' the latest version.
            selectedVersion = version.versionId
            compression = version.compression
            encryption = version.encryption
            fileHashCode = version.fileHashCode
            numberOfBlocks = version.numberOfBlocks
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function FindLatestVersion(ByVal fileId As Long, ByRef remoteDir As String) As webservice.ServerListVersions.Version
        Dim latestVersion As webservice.ServerListVersions.Version
        Dim versions As webservice.ServerListVersions.Version()
        Try
            versions = WebServices.ServerListVersions(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), remoteDir, fileId)
            latestVersion = Nothing
            ' The highest versionNumber wins, and on a tie the first one listed is kept. For
            ' example, numbers 1, 3, 2 give 3. An empty list returns Nothing, which
            ' LoadVersionInfo treats as no version.
            For Each version As webservice.ServerListVersions.Version In versions
                If latestVersion Is Nothing Then
                    latestVersion = version
                ElseIf version.versionNumber > latestVersion.versionNumber Then
                    latestVersion = version
                End If
            Next
            Return latestVersion
        Catch
            Return Nothing
        End Try
    End Function
#End Region

    Private WithEvents currentRestoreEngine As LibraryIx.RestoreEngine

    Private Sub RestoreEngine_RestoreProgress(ByVal status As String, ByVal progress As Integer) Handles currentRestoreEngine.RestoreProgress
        RestoreForm.RestoreFormProgressBar.Increment(1)
        ' Refresh repaints straight away, so progress is visible while RestoreFile is still
        ' running.
        RestoreForm.Refresh()
    End Sub
End Module
End Namespace
