' Restores backed-up folders and files from the server to local disk. RestoreBackup asks for a
' target folder, fetches the computer's whole directory list once, and hands it to
' RestoreDirectories. RestoreDirectories walks that list recursively by parent id, calling
' RestoreFiles for each folder. RestoreFiles picks each file's newest version through
' LoadVersionInfo and FindLatestVersion, then downloads it with RestoreFileVersion. StartRestore
' is the single-file path, using a save dialog instead of a folder picker. Every download goes
' through the shared currentRestoreEngine field, whose progress events drive RestoreForm's
' progress bar, and failures come back as False rather than as exceptions.
Imports LibraryIx
Imports StringHelpers
Imports ConfigurationViews
Imports BackupRestore2
Imports BackupIx

Namespace BackupRestore
Module RestoreOperations
#Region "Restore"
    ''' <summary>
    ''' Restores the server folder dirId of computerName, and everything under it, into a folder the
    ''' user picks. It returns False if the picker is cancelled, if the recursive restore reports
    ''' failure, or if any exception is thrown; otherwise it returns True.
    ''' </summary>
    Public Function RestoreBackup(ByVal computerName As String, ByVal dirId As Long, ByVal localDir As String, ByVal dirName As String) As Boolean
        Try
            If Not SelectRestoreDirectory(localDir) Then
                Return False
            End If
            ' The folder name is appended as a last path component only when the chosen folder
            ' doesn't already end with it, so picking the folder's own copy doesn't nest it
            ' twice. If dirName is Nothing, reading its Length throws and the Catch returns
            ' False.
            If Right(localDir, dirName.Length) <> dirName Then
                localDir = localDir + StringDecoder.DecodeBase64Unicode("XAA=") + dirName
            End If
            Dim localUsername As String = UserInfos.GetLocalUsername
            Dim localPassword As String = UserInfos.GetLocalPassword
            ' One call fetches every directory record for the computer. RestoreDirectories then
            ' filters this array by parent id at each level, so no further directory listing is
            ' requested during the walk.
            Dim remoteDirs As webservice.ServerListDir.Directory() = WebServices.ServerListDir(localUsername, localPassword, computerName)
            ' True makes every file that already exists locally wait for a Yes before it is
            ' overwritten. The recursion passes this flag down unchanged.
            If Not RestoreDirectories(remoteDirs, True, computerName, dirId, localDir) Then
                Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZAB1ACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA==") + dirName)
                Return False
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' selectedRestoreDir comes in as the starting folder and goes back as the chosen one. It is
    ''' left unchanged when the picker is cancelled or throws, and both of those cases return False.
    ''' </summary>
    Private Function SelectRestoreDirectory(ByRef selectedRestoreDir As String) As Boolean
        Try
            Dim rationnalRestoreDir As String = ""
            ' BrowseForFolder receives a prompt, the current folder and an output variable. Only a
            ' True result copies the output into the ByRef argument.
            If SettingsBinder.BrowseForFolder(StringDecoder.DecodeBase64Unicode("UwDpAGwAZQBjAHQAaQBvAG4AbgBlAHoAIABsAGUAIAByAOkAcABlAHIAdABvAGkAcgBlACAAbwD5ACAAbABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABzAGUAcgBvAG4AdAAgAHIAZQBzAHQAYQB1AHIA6QBzAA=="), selectedRestoreDir, rationnalRestoreDir) Then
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
    ''' Restores depth first. The files of the folder parentDirId go into localDir before any
    ''' subfolder is visited. Each child in remoteDirs whose parentDirId matches is then restored
    ''' into a subfolder named after its decrypted name. Only an exception at this level returns
    ''' False.
    ''' </summary>
    Private Function RestoreDirectories(ByVal remoteDirs() As webservice.ServerListDir.Directory, ByVal askBeforeOverwrite As Boolean, ByVal computerName As String, ByVal parentDirId As Long, ByVal localDir As String) As Boolean
        Try
            ' The local folder is created only when it is missing, so restoring into an existing
            ' folder keeps whatever is already there.
            If Not IO.Directory.Exists(localDir) Then
                If IO.Directory.CreateDirectory(localDir) Is Nothing Then
                    Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAGMAcgDpAGUAcgAgAGwAZQAgAHIA6QBwAGUAcgB0AG8AaQByAGUAIAA=") + localDir)
                    Return False
                End If
            End If
            Utilities.Log(StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABkAHUAIAByAOkAcABlAHIAdABvAGkAcgBlACAA") + localDir)
            ' A failure to restore the files is only logged, and the walk still goes on into the
            ' subfolders.
            If Not RestoreFiles(askBeforeOverwrite, computerName, parentDirId, localDir) Then
                Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIABkAGUAcwAgAGYAaQBjAGgAaQBlAHIAcwAgAGQAdQAgAHIA6QBwAGUAcgB0AG8AaQByAGUAIAA=") + localDir)
            End If
            For Each childDir As webservice.ServerListDir.Directory In remoteDirs
                ' The full tree arrives in one flat array, so this test picks out the direct
                ' children of the current folder. Records whose parent id matches no visited
                ' folder are never reached.
                If childDir.parentDirId <> parentDirId Then
                    Continue For
                End If
                ' Folder names are stored as hex-encoded ciphertext. They are decrypted with the
                ' passphrase of the computer being restored.
                Dim clearDirName As String = Utilities.byte2string(SymetricEncryption.decryptRijndaelWithPassPhrase(UserInfos.GetComputerNamePassphrase(computerName), Utilities.hex2byte(childDir.dirName)))
                ' A decrypted name is used only if it is a single valid file name. This stops it
                ' from pointing outside localDir once it is joined to the path.
                If Not IsSinglePathComponent(clearDirName) Then
                    Continue For
                End If
                ' A failing child is logged and its siblings are still processed. An exception
                ' inside the recursive call is caught at that deeper level and comes back here as
                ' a plain False.
                If Not RestoreDirectories(remoteDirs, askBeforeOverwrite, computerName, childDir.dirId, localDir + StringDecoder.DecodeBase64Unicode("XAA=") + clearDirName) Then
                    Utilities.Log(StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZAB1ACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA==") + localDir)
                End If
            Next
        Catch
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' askBeforeOverwrite decides whether an existing local file is overwritten only after a Yes,
    ''' or always.
    ''' </summary>
    Private Function RestoreFiles(ByVal askBeforeOverwrite As Boolean, ByVal computerName As String, ByVal dirId As Long, ByVal localDir As String) As Boolean
        ' These variables and the strings below are reused across loop iterations. A successful
        ' LoadVersionInfo overwrites all of them before they are read, so no values leak from one
        ' file to the next.
        Dim numberOfBlocks As Integer
        Dim selectedVersion As Long
        Try
            ' The server lists the files of one folder at a time, keyed by its dirId.
            Dim remoteFiles As webservice.ServerListFiles.File() = WebServices.ServerListFiles(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), computerName, dirId)
            Dim clearFileName As String = ""
            Dim remoteFileCompression As String = ""
            Dim remoteFileEncryption As String = ""
            Dim remoteFileHash As String = ""
            Dim overwriteAnswer As MsgBoxResult
            For Each remoteFile As webservice.ServerListFiles.File In remoteFiles
                ' Compute file name
                Dim serverFileId As Long = remoteFile.fileId
                ' The passphrase belongs to the computer, so names are decrypted with the
                ' passphrase of the computer they were listed under.
                clearFileName = Utilities.byte2string(SymetricEncryption.decryptRijndaelWithPassPhrase(UserInfos.GetComputerNamePassphrase(computerName), Utilities.hex2byte(remoteFile.fileName)))
                If Not IsSinglePathComponent(clearFileName) Then
                    Continue For
                End If
                ' A file with no version record, or a failed version lookup, is skipped without
                ' logging.
                If LoadVersionInfo(computerName, serverFileId, selectedVersion, remoteFileCompression, remoteFileEncryption, remoteFileHash, numberOfBlocks) Then
                    ' An overwrite needs a Yes only when askBeforeOverwrite is True and the target
                    ' already exists. In every other case the file is written directly.
                    If askBeforeOverwrite Then
                        Dim clearLocalFilePath As String = localDir + StringDecoder.DecodeBase64Unicode("XAA=") + clearFileName
                        If IO.File.Exists(clearLocalFilePath) Then
                            overwriteAnswer = MsgBox(StringDecoder.DecodeBase64Unicode("TABlACAAZgBpAGMAaABpAGUAcgAgAA==") + clearFileName + StringDecoder.DecodeBase64Unicode("IABlAHgAaQBzAHQAZQAuACAAVgBvAHUAbABlAHoALQB2AG8AdQBzACAAbAAnAOkAYwByAGEAcwBlAHIAIABhAHYAZQBjACAAbABlACAAZgBpAGMAaABpAGUAcgAgAHIAZQBzAHQAYQB1AHIA6QAgAD8A"), MsgBoxStyle.YesNo, StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4A"))
                            If overwriteAnswer = MsgBoxResult.Yes Then
                                ' The result of each RestoreFileVersion call is ignored, so one
                                ' failed download does not stop the loop or change the return
                                ' value.
                                RestoreFileVersion(computerName, clearFileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression)
                            End If
                        Else
                            RestoreFileVersion(computerName, clearFileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression)
                        End If
                    Else
                        RestoreFileVersion(computerName, clearFileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression)
                    End If
                End If
            Next
        Catch
            ' An exception, for example from the file listing or a decryption, abandons the
            ' remaining files of this folder and returns False.
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Accepts a name only if it can be one path component. Nothing, the empty string, names made
    ''' only of dots and spaces such as "." or "..", and names containing invalid file-name
    ''' characters such as directory separators are all rejected. For example, ".." trims to "", so
    ''' it fails, while "a.." trims to "a", so it passes.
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

    ''' <summary>
    ''' Looks up the newest version before showing the dialog, so a file with no version on the
    ''' server fails without any prompt. dirId and dirPath are not read here.
    ''' </summary>
    Public Function StartRestore(ByVal dirId As Long, ByVal dirPath As String, ByVal localDir As String, ByVal fileId As Long, ByVal fileName As String, ByVal computerName As String) As Boolean
        Dim numberOfBlocks As Integer
        Dim selectedVersion As Long
        Try
            Dim remoteFileCompression As String = ""
            Dim remoteFileEncryption As String = ""
            Dim remoteFileHash As String = ""
            If Not LoadVersionInfo(computerName, fileId, selectedVersion, remoteFileCompression, remoteFileEncryption, remoteFileHash, numberOfBlocks) Then
                Return False
            End If
            ' Restore file
            If Not ChooseRestoreTarget(localDir, fileName) Then
                Return False
            End If
            If Not RestoreFileVersion(computerName, fileName, localDir, selectedVersion, remoteFileHash, numberOfBlocks, remoteFileCompression) Then
                Return False
            End If
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' selectedDirName comes in as the starting folder and goes back as the chosen folder;
    ''' selectedFileName comes in as the suggested name and goes back as the chosen one.
    ''' </summary>
    Public Function ChooseRestoreTarget(ByRef selectedDirName As String, ByRef selectedFileName As String) As Boolean
        ' The dialog's own overwrite and create prompts are turned off. The loop below asks its
        ' own questions instead.
        Try
            RestoreForm.RestoreSaveFileDialog.Filter = StringDecoder.DecodeBase64Unicode("QQBsAGwAIABmAGkAbABlAHMAIAAoACoALgAqACkAfAAqAC4AKgA=")
            RestoreForm.RestoreSaveFileDialog.FilterIndex = 1
            RestoreForm.RestoreSaveFileDialog.RestoreDirectory = False
            RestoreForm.RestoreSaveFileDialog.CreatePrompt = False
            RestoreForm.RestoreSaveFileDialog.CheckFileExists = False
            RestoreForm.RestoreSaveFileDialog.OverwritePrompt = False
            RestoreForm.RestoreSaveFileDialog.InitialDirectory = selectedDirName
            RestoreForm.RestoreSaveFileDialog.FileName = selectedFileName
            Dim errorMessage As Boolean = False
            Dim DRESULT As MsgBoxResult
            ' errorMessage set to True ends the loop. That happens on cancel, after a Yes to
            ' overwrite, after creating a missing folder, or when a valid new path is chosen. An
            ' empty name or folder, or a No answer, shows the dialog again.
            Do
                If RestoreForm.RestoreSaveFileDialog.ShowDialog() <> DialogResult.OK Then
                    ' Cancelling still ends with True but an empty file name. RestoreFileVersion
                    ' then returns False because of its empty-name check, which is how
                    ' StartRestore ends up failing.
                    selectedFileName = ""
                    errorMessage = True
                Else
                    selectedFileName = Utilities.GetFileName(RestoreForm.RestoreSaveFileDialog.FileName)
                    selectedDirName = Utilities.GetFilePath(RestoreForm.RestoreSaveFileDialog.FileName)
                    If selectedFileName = "" Or selectedDirName = "" Then
                        MsgBox(StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4ALAAgAHYAbwB1AHMAIABuACcAYQB2AGUAegAgAHAAYQBzACAAaQBuAGQAaQBxAHUA6QAgAHUAbgAgAG4AbwBtACAAZABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAG8AdQAgAGQAZQAgAGYAaQBjAGgAaQBlAHIAIAB2AGEAbABpAGQAZQAuAA=="), MsgBoxStyle.Exclamation, StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4A"))
                        errorMessage = False
                    ElseIf IO.File.Exists(RestoreForm.RestoreSaveFileDialog.FileName) Then
                        DRESULT = MsgBox(StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4AIABsAGUAIABmAGkAYwBoAGkAZQByACAAZQB4AGkAcwB0AGUAIABkAOkAagDgACwAIAB2AG8AdQBsAGUAegAtAHYAbwB1AHMAIABsACcA6QBjAHIAYQBzAGUAcgAgAD8A"), MsgBoxStyle.YesNo, StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4A"))
                        If DRESULT = MsgBoxResult.Yes Then
                            errorMessage = True
                        Else
                            errorMessage = False
                        End If
                    ElseIf Not IO.Directory.Exists(selectedDirName) Then
                        DRESULT = MsgBox(StringDecoder.DecodeBase64Unicode("TABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAA==") + selectedDirName + StringDecoder.DecodeBase64Unicode("IABuACcAZQB4AGkAcwB0AGUAIABwAGEAcwAuACAAVgBvAHUAbABlAHoALQB2AG8AdQBzACAAcQB1ACcAaQBsACAAcwBvAGkAdAAgAGMAcgDpAOkAIABhAHUAdABvAG0AYQB0AGkAcQB1AGUAbQBlAG4AdAAgAD8A"), MsgBoxStyle.YesNo, StringDecoder.DecodeBase64Unicode("QQB0AHQAZQBuAHQAaQBvAG4A"))
                        If DRESULT = MsgBoxResult.Yes Then
                            IO.Directory.CreateDirectory(selectedDirName)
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

    Public Function RestoreFileVersion(ByVal computerName As String, ByVal fileName As String, ByVal curLocalDir As String, ByVal serverVersionId As Long, ByVal remoteFileHash As String, ByVal numberOfBlocks As Integer, ByVal compression As String) As Boolean
        Try
            ' An empty name means there is nothing to restore, so the method returns before the
            ' progress bar or the engine is touched.
            If fileName = "" Then
                Return False
            End If
            ' The bar's range is the number of blocks. Each RestoreProgress event moves it forward
            ' by one.
            BackupHelpers.InitializeProgressBar(numberOfBlocks)
            BackupHelpers.SetStatusText(StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIABkAHUAIABmAGkAYwBoAGkAZQByACAA") + fileName)
            ' A new engine is created for each file and assigned to the WithEvents field. That
            ' reattaches RestoreEngine_RestoreProgress to the new engine's events.
            currentRestoreEngine = New LibraryIx.RestoreEngine()
            currentRestoreEngine.fileName = fileName
            currentRestoreEngine.fileDir = curLocalDir
            currentRestoreEngine.serverVersionId = serverVersionId
            currentRestoreEngine.fileVersionHash = remoteFileHash
            currentRestoreEngine.numberOfBlocks = numberOfBlocks
            currentRestoreEngine.compression = compression
            ' CBool converts whatever RestoreFile returns into the Boolean result.
            Dim restoreOk As Boolean = CBool(currentRestoreEngine.RestoreFile(computerName))
            ' The bar is hidden only after a normal return. The Catch path leaves it as it was.
            RestoreForm.RestoreFormProgressBar.Visible = False
            Return restoreOk
        Catch
            Return False
        End Try
    End Function

    Public Function LoadVersionInfo(ByVal computerName As String, ByVal fileId As Long, ByRef selectedVersion As Long, ByRef compression As String, ByRef encryption As String, ByRef fileHashCode As String, ByRef numberOfBlocks As Integer) As Boolean
        Try
            ' LoadVersionInfo copies the newest version's fields into the ByRef arguments and
            ' returns True. It returns False, leaving the arguments untouched, when there is no
            ' version.
            Dim version As webservice.ServerListVersions.Version = FindLatestVersion(fileId, computerName)
            If version Is Nothing Then
                Return False
            End If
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

    Public Function FindLatestVersion(ByVal fileId As Long, ByRef computerName As String) As webservice.ServerListVersions.Version
        Dim latestVersion As webservice.ServerListVersions.Version
        Dim versions As webservice.ServerListVersions.Version()
        Try
            ' Fetches every stored version of the file so that the highest versionNumber can be
            ' chosen locally.
            versions = WebServices.ServerListVersions(UserInfos.GetLocalUsername(), UserInfos.GetLocalPassword(), computerName, fileId)
            latestVersion = Nothing
            ' For example, versions numbered 2, 5 and 3 yield the record numbered 5. On equal
            ' numbers the first one listed is kept, and an empty array gives Nothing.
            For Each version As webservice.ServerListVersions.Version In versions
                If latestVersion Is Nothing Then
                    latestVersion = version
                ElseIf version.versionNumber > latestVersion.versionNumber Then
                    latestVersion = version
                End If
            Next
            Return latestVersion
        Catch
            ' An exception is turned into Nothing, which callers handle the same way as an empty
            ' list.
            Return Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Holds the engine for the download in progress. It is replaced by each RestoreFileVersion
    ''' call, and its events feed the progress bar.
    ''' </summary>
    Private WithEvents currentRestoreEngine As LibraryIx.RestoreEngine

    Private Sub RestoreEngine_RestoreProgress(ByVal status As String, ByVal progress As Integer) Handles currentRestoreEngine.RestoreProgress
        ' The status and progress arguments are ignored. Each event moves the bar by one and
        ' repaints the form so the change shows during a long restore.
        RestoreForm.RestoreFormProgressBar.Increment(1)
        RestoreForm.Refresh()
    End Sub
End Module
End Namespace
