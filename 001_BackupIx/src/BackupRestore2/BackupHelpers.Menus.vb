' Menu actions that check a computer's encryption passphrase against the web service and restore
' or delete remote directories picked in RestoreForm's directory tree. A passphrase is proven to
' the server by encrypting the computer name with it and sending the result as hex text, so
' ServerCheckPassphrase never receives the passphrase itself. Restore and delete both require a
' selected tree node and resolve it through TryBuildNodePath into an Id, a path and a name. While
' they run, the form shows a wait cursor and progress is reported through SetStatusText.
Option Strict Off
Option Explicit On

Imports LibraryIx
Imports System.Security.Cryptography
Imports StringHelpers
Imports BackupRestore

Namespace BackupRestore2
Partial Module BackupHelpers
#Region "Menus"
    ''' <summary>
    ''' Returns True only once the server accepts a passphrase for computerName; a new passphrase is
    ''' stored with the manager only after the server accepts it. Returns False when the user
    ''' cancels, when the server cannot be reached, or when the check fails.
    ''' </summary>
    Public Function EnsureComputerPassphrase(ByVal computerName As String) As Boolean
        Dim manager As New ComputerListManager()
        Dim passPhrase As String = manager.GetComputerPassphrase(computerName)
        ' A stored passphrase is checked first. If it is empty, or the server rejects it, the code
        ' falls through to prompting the user.
        If passPhrase <> "" Then
            Dim Username As String = UserInfos.GetLocalUsername()
            Dim Password As String = UserInfos.GetLocalPassword()
            Dim ComputerPassword As String = UserInfos.GetComputerNamePassphrase(computerName)
            ' This check encrypts with the value from UserInfos.GetComputerNamePassphrase, not
            ' with the passPhrase read from the manager; the manager value only decides whether
            ' this branch runs.
            Dim PassPhraseBin As Byte() = Utilities.string2byte(computerName)
            Dim PassPhraseBinCrypted As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(ComputerPassword, PassPhraseBin)
            Dim PassPhraseCrypted As String = Utilities.byte2hex(PassPhraseBinCrypted)
            Dim ret As WebServices.ServerCheckPassphraseReturnCode = WebServices.ServerCheckPassphrase(Username, Password, computerName, PassPhraseCrypted)
            Select Case ret
                Case WebServices.ServerCheckPassphraseReturnCode.Ok
                    Return True
                Case WebServices.ServerCheckPassphraseReturnCode.ServerErrorWrongPassphrase
                    ' Clearing the stored value and leaving the Select lets control reach the
                    ' prompt loop below, so a rejected passphrase is replaced rather than retried.
                    manager.SetComputerPassphrase(computerName, "")
                ' A connection failure or any other return code ends the call without prompting,
                ' since a new passphrase could not be verified either.
                Case WebServices.ServerCheckPassphraseReturnCode.WebserviceAccessFailed
                    MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAJwBhAGMAYwDoAGQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgA="), MsgBoxStyle.Critical)
                    Return False
                Case Else
                    MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHYA6QByAGkAZgBpAGUAcgAgAGwAYQAgAGMAbADpACAAZABlACAAYwByAHkAcAB0AGEAZwBlAA=="), MsgBoxStyle.Critical)
                    Return False
            End Select
        End If
        ' The loop repeats until CheckPassphrase accepts the input; only cancelling or an empty
        ' entry leaves it early.
        Dim bLoop As Boolean = False
        Dim passPhraseCorrect As Boolean = False
        Dim newPassPhrase As String = ""
        ' Passed as the InputBox position; -1 for both X and Y is the default and centres the box
        ' on screen.
        Dim i As Integer = -1
        Dim j As Integer = -1
        Do While bLoop = False
            ' newPassPhrase is also the default text, so after a rejected attempt the box shows
            ' the previous entry for editing.
            newPassPhrase = InputBox(StringDecoder.DecodeBase64Unicode("VgBlAHEElAVsUSkULNY4OBQRtpPtTBrLzgSnRASNKGFlMATOCARfNQjU4IZgPSSKWMCmEZQYxkH4FQWNdCDsVWeJUOAhYMORLTLjKUaOZzTyNENPMYAlLO5YHOA5UPFSbSYnTJCI") & computerName & StringDecoder.DecodeBase64Unicode("IAA6ACAA"), StringDecoder.DecodeBase64Unicode("QwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUA"), newPassPhrase, i, j)
            ' InputBox returns an empty string on Cancel, so an empty entry is treated the same as
            ' cancelling.
            If newPassPhrase = "" Then Return False
            passPhraseCorrect = UserInfos.CheckPassphrase(newPassPhrase)
            If passPhraseCorrect = True Then
                bLoop = True
            Else
                ' The message includes UserInfos.passPhraseLength, which ties the local rule
                ' applied by CheckPassphrase to a length.
                MsgBox(StringDecoder.DecodeBase64Unicode("TABhISXVPxHvRMcBAEWxKDSFJVFpGJMTqMNeIAKDDTWmGMLSKVJoNU2YvQM3EQCWZiPlHX3FoCHsUR5XvPQvNLEO") & UserInfos.passPhraseLength & StringDecoder.DecodeBase64Unicode("IABjAGEAcgBhAGMAdADoAHIAZQBzAA=="), MsgBoxStyle.Exclamation)
            End If
        Loop
        Dim Username2 As String = UserInfos.GetLocalUsername()
        Dim Password2 As String = UserInfos.GetLocalPassword()
        Dim PassPhraseBin2 As Byte() = Utilities.string2byte(computerName)
        ' The same computer-name encryption as the stored-passphrase check, but keyed with the
        ' freshly typed passphrase.
        Dim PassPhraseBinCrypted2 As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(newPassPhrase, PassPhraseBin2)
        Dim PassPhraseCrypted2 As String = Utilities.byte2hex(PassPhraseBinCrypted2)
        Dim ret2 As WebServices.ServerCheckPassphraseReturnCode = WebServices.ServerCheckPassphrase(Username2, Password2, computerName, PassPhraseCrypted2)
        Select Case ret2
            Case WebServices.ServerCheckPassphraseReturnCode.Ok
                ' Saving happens only after the server confirms, so a mistyped passphrase is never
                ' persisted.
                manager.SetComputerPassphrase(computerName, newPassPhrase)
                Return True
            Case WebServices.ServerCheckPassphraseReturnCode.ServerErrorWrongPassphrase
                MsgBox(StringDecoder.DecodeBase64Unicode("TABhACAAYwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUAIABlAHMAdAAgAGkAbgBjAG8AcgByAGUAYwB0AGUA"), MsgBoxStyle.Critical)
                Return False
            Case WebServices.ServerCheckPassphraseReturnCode.WebserviceAccessFailed
                MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAJwBhAGMAYwDoAGQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgA="), MsgBoxStyle.Critical)
                Return False
            Case Else
                MsgBox(StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHYA6QByAGkAZgBpAGUAcgAgAGwAYQAgAGMAbADpACAAZABlACAAYwByAHkAcAB0AGEAZwBlAA=="), MsgBoxStyle.Critical)
                Return False
        End Select
    End Function


    ''' <summary>
    ''' Restores the directory behind the selected tree node of RestoreForm for computerName.
    ''' Failures are reported in the status text, not through a return value.
    ''' </summary>
    Public Sub RestoreSelectedDirectory(ByVal computerName As String)
        Dim Id As Long
        Dim r = My.Forms.RestoreForm.DirTreeView.SelectedNode
        If r Is Nothing Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAcgDpAHAAZQByAHQAbwBpAHIAZQA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The progress bar is hidden at the start; RestoreOperations.RestoreBackup may show it
        ' again.
        My.Forms.RestoreForm.Cursor = Cursors.WaitCursor
        My.Forms.RestoreForm.RestoreFormProgressBar.Visible = False
        SetStatusText(StringDecoder.DecodeBase64Unicode("TABhAG4AYwBlAG0AZQBuAHQAIABkAGUAIABsAGEAIAByAGUAcwB0AGEAdQByAGEAdABpAG8AbgAuAC4ALgA="))
        Dim dirPath As String = ""
        Dim dirName As String = ""
        ' TryBuildNodePath fills Id, dirPath and dirName from the selected node. The
        ' restore runs only when it succeeds.
        If TryBuildNodePath(My.Forms.RestoreForm.DirTreeView.SelectedNode, Id, dirPath, dirName) Then
            ' RestoreBackup returns a Boolean that only selects which status text is shown.
            If RestoreOperations.RestoreBackup(computerName, Id, dirPath, dirName) Then
                SetStatusText(StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIAByAOkAdQBzAHMAaQBlAA=="))
            Else
                SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAcgBlAHMAdABhAHUAcgBhAHQAaQBvAG4A"))
            End If
        End If
        ' The cursor is reset when TryBuildNodePath fails as well, because this line sits outside
        ' the If.
        My.Forms.RestoreForm.Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Asks the server to delete the directory behind the selected node, then shows the result in
    ''' the status text and, on success, marks the node as deleted in the tree.
    ''' </summary>
    Public Sub DeleteRemoteDirectory(ByVal computerName As String)
        Dim Id As Long
        Dim r = My.Forms.RestoreForm.DirTreeView.SelectedNode
        If r Is Nothing Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBvAHUAcwAgAGQAZQB2AGUAegAgAHMA6QBsAGUAYwB0AGkAbwBuAG4AZQByACAAdQBuACAAcgDpAHAAZQByAHQAbwBpAHIAZQA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        My.Forms.RestoreForm.Cursor = Cursors.WaitCursor
        My.Forms.RestoreForm.RestoreFormProgressBar.Visible = False
        SetStatusText(StringDecoder.DecodeBase64Unicode("TABhAG4AYwBlAG0AZQBuAHQAIABkAGUAIABsAGEAIABzAHUAcABwAHIAZQBzAHMAaQBvAG4ALgAuAC4A"))
        Dim dirPath As String = ""
        Dim dirName As String = ""
        If TryBuildNodePath(My.Forms.RestoreForm.DirTreeView.SelectedNode, Id, dirPath, dirName) Then
            ' The account credentials and the computer passphrase are read fresh on each call, so
            ' a passphrase saved by EnsureComputerPassphrase takes effect here.
            Dim Username As String = UserInfos.GetLocalUsername()
            Dim Password As String = UserInfos.GetLocalPassword()
            Dim ComputerPassword As String = UserInfos.GetComputerNamePassphrase(computerName)
            ' The server receives the directory name only as hex text, encrypted with this
            ' computer's passphrase.
            Dim DirBin As Byte() = Utilities.string2byte(dirName)
            Dim DirBinCrypted As Byte() = SymetricEncryption.encryptRijndaelWithPassPhrase(ComputerPassword, DirBin)
            Dim DirCrypted As String = Utilities.byte2hex(DirBinCrypted)
            Dim ret As WebServices.ServerDeleteDirReturnCode
            ' The server identifies the directory by Id and receives the encrypted name alongside
            ' it.
            ret = WebServices.ServerDeleteDir(Username, Password, Id, DirCrypted)
            Select Case ret
                Case WebServices.ServerDeleteDirReturnCode.Ok
                    SetStatusText(StringDecoder.DecodeBase64Unicode("TABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAGEAIADpAHQA6QAgAHMAdQBwAHAAcgBpAG0A6QA="))
                    ' The node stays in the tree but is greyed out and renamed with a fixed
                    ' marker, so later code can recognise it by Name without reloading the tree.
                    My.Forms.RestoreForm.DirTreeView.SelectedNode.ForeColor = Color.LightGray
                    My.Forms.RestoreForm.DirTreeView.SelectedNode.Name = StringDecoder.DecodeBase64Unicode("RABFAEwARQBUAEUARAA=")
                    My.Forms.RestoreForm.DirTreeView.Refresh()
                ' Only empty directories can be deleted; the server reports files and subfolders
                ' as separate codes, and each gets its own status text.
                Case WebServices.ServerDeleteDirReturnCode.ServerErrorDirHasFiles
                    SetStatusText(StringDecoder.DecodeBase64Unicode("TABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAGMAbwBuAHQAaQBlAG4AdAAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACwAIABpAGwAIABuAGUAIABwAGUAdQB0ACAAcABhAHMAIADqAHQAcgBlACAAcwB1AHAAcAByAGkAbQDpAA=="))
                Case WebServices.ServerDeleteDirReturnCode.ServerErrorDirHasFolders
                    SetStatusText(StringDecoder.DecodeBase64Unicode("TABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAGMAbwBuAHQAaQBlAG4AdAAgAGQAZQBzACAAcwBvAHUAcwAtAHIA6QBwAGUAcgB0AG8AaQByAGUAcwAsACAAaQBsACAAbgBlACAAcABlAHUAdAAgAHAAYQBzACAA6gB0AHIAZQAgAHMAdQBwAHAAcgBpAG0A6QA="))
                Case WebServices.ServerDeleteDirReturnCode.WebserviceAccessFailed
                    SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABkAGUAIABjAG8AbgBuAGUAeABpAG8AbgA="))
                Case Else
                    SetStatusText(StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcwB1AHAAcAByAGUAcwBpAG8AbgAgAGQAdQAgAHIA6QBwAGUAcgB0AG8AaQByAGUA"))
                    ' For unexpected codes, CStr on the enum writes its numeric value to the log,
                    ' which keeps codes not handled above traceable.
                    Utilities.Log(StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAcwB1AHAAcAByAGUAcwBpAG8AbgAgAGQAdQAgAHIA6QBwAGUAcgB0AG8AaQByAGUAIAA6ACAA") & CStr(ret))
            End Select
        End If
        ' Reset outside the If, so the arrow cursor comes back even when the node path could not
        ' be built.
        My.Forms.RestoreForm.Cursor = Cursors.Arrow
    End Sub
#End Region


End Module
End Namespace
