Imports System.Reflection
Imports BackupIx
Imports BackupRestore
Imports BackupRestore2
Imports DeletedFilesBackup
Imports LibraryIx

' The restore window (RestoreForm, TrashForm and their helpers) against the server stand-in, with
' files backed up by the library's example examples/BackupOneFile. Dialogs that would block
' (save/folder dialogs, InputBox, MsgBox) are left out: the steps behind them are called directly.
Public Class RestoreTests
    ''' <summary>
    ''' Passphrase of this computer, also given to the second computer in the trash test. The server
    ''' check uses the machine name encrypted with it.
    ''' </summary>
    Private Const Key As String = "0123456789abcdef0123456789abcdef"
    ''' <summary>
    ''' Name under which this computer's backups are listed. The restore window selects it and shows
    ''' it as the tree's root.
    ''' </summary>
    Private Shared ReadOnly Pc As String = Environment.MachineName

    ' TestSupport's account and settings, with this computer's passphrase kept here and on the server.
    Shared Sub New()
        ' A Shared constructor runs once, before the class is first used. The account, passphrase
        ' and server registration are therefore set up a single time for all the tests here.
        TestSupport.Prepare()
        UserInfos.SetLocalPassphrase(Key)
        ' The server gets the machine name encrypted with Key, as hex, so the restore window can
        ' check the local passphrase against it.
        WebServices.ServerRegisterPassphrase(TestSupport.User, TestSupport.Pass, Pc, Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(Key, Utilities.string2byte(Pc))))
        ' Mono writes registry changes to disk about 3 s later; the example reads them from there.
        Threading.Thread.Sleep(4000)
    End Sub

    ' Writes a file in a folder of its own and backs it up once per content.
    Private Shared Function Upload(ParamArray contents As Byte()()) As String
        ' A new GUID folder per call keeps each test's backed-up folder apart on the server. The
        ' file is always named f.txt, which SelectFile relies on.
        Dim file As String = Path.Combine(Path.GetTempPath(), "restoretests", Guid.NewGuid().ToString("N"), "f.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' The example program is found four folders above the test's output directory, in its own
        ' Debug build.
        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../examples/BackupOneFile/bin/Debug/net48/BackupOneFile.exe"))
        For Each content As Byte() In contents
            IO.File.WriteAllBytes(file, content)
            ' Each content is written and backed up by a separate run, and a non-zero exit fails
            ' the test. So n contents give versions 1 to n of the same file.
            Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & file & """") With {.UseShellExecute = False})
                p.WaitForExit()
                Assert.Equal(0, p.ExitCode)
            End Using
        Next
        Return file
    End Function

    ' Opens the window as MainForm does (computers, local one chosen, passphrase, tree) and selects
    ' the file's folder, walking the tree down from the computer node.
    Private Shared Function OpenFolder(ByVal file As String) As RestoreForm
        ' A new default instance makes the window load again, picking up the backups uploaded
        ' since the last test.
        Global.My.MyProject.Forms.RestoreForm = Nothing
        Dim f As RestoreForm = Global.My.MyProject.Forms.RestoreForm
        f.Show()
        Assert.Equal(Pc, f.ComputerNameComboBox.SelectedItem)
        Assert.Equal(Pc, f.DirTreeView.Nodes(0).Text)
        Dim node As TreeNode = f.DirTreeView.Nodes(0)
        ' The folder path is split on / and empty parts, such as the one before the leading slash,
        ' are dropped. Each part must match exactly one child node, or Single throws.
        For Each part As String In Path.GetDirectoryName(file).Split("/"c).Where(Function(s) s <> "")
            node = node.Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = part)
        Next
        ' Selecting the folder node fills the file list that SelectFile searches.
        f.DirTreeView.SelectedNode = node
        Return f
    End Function

    Private Shared Function SelectFile(ByVal f As RestoreForm) As ListViewItem
        ' Single requires exactly one f.txt in the folder, and selecting it loads its versions.
        Dim item As ListViewItem = f.FileListView.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "f.txt")
        item.Selected = True
        Return item
    End Function

    <Fact>
    Public Sub RestoresAChosenVersionByteForByte()
        ' Two uploads of one file: version 1 holds {1, 2, 3} and version 2 holds {4, 5, 6, 7}.
        Dim file As String = Upload({1, 2, 3}, {4, 5, 6, 7})
        Dim f As RestoreForm = OpenFolder(file)
        ' Sub-item 7 of a file row holds its id.
        Dim fileId As Long = CLng(SelectFile(f).SubItems(7).Text)
        Assert.Equal(2, f.VersionListView.Items.Count)
        Dim first As ListViewItem = f.VersionListView.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "1")
        Dim target As String = Path.Combine(Path.GetDirectoryName(file), "out")
        Directory.CreateDirectory(target)
        ' What RestoreSelectedVersion does once the save dialog has given the folder.
        Assert.True(RestoreOperations.RestoreFileVersion(Pc, "f.txt", target, CLng(first.SubItems(5).Text), first.SubItems(6).Text, CInt(first.SubItems(7).Text), first.SubItems(4).Text))
        ' The restored copy must equal version 1's bytes exactly, not the newer content. With two
        ' versions, FindLatestVersion then gives number 2.
        Assert.Equal(New Byte() {1, 2, 3}, IO.File.ReadAllBytes(Path.Combine(target, "f.txt")))
        ' Restoring files (not a version) takes the newest one.
        Assert.Equal(2, RestoreOperations.FindLatestVersion(fileId, Pc).versionNumber)
        ' A version still chosen once no file is: nothing to restore
        first.Selected = True
        f.FileListView.SelectedItems.Cast(Of ListViewItem).ToList().ForEach(Sub(i) i.Selected = False)
        ' With a version selected but no file, and no timer armed, RestoreSelectedVersion has to
        ' return without opening its save dialog.
        RestoreSelectedVersion(Pc)
    End Sub

    <Fact>
    Public Sub RestoreTargetAsksBeforeReplacingAFileOfTheChosenFolder()
        ' The chosen folder already holds a file with the restore name, so the replace question
        ' must come up.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "restoretests", Guid.NewGuid().ToString("N")), name As String = "f.txt"
        Directory.CreateDirectory(folder)
        IO.File.WriteAllText(Path.Combine(folder, name), "")
        Dim target As String = folder
        ' The save dialog, opened on the folder with the name, is accepted; then the question
        Dim boxes As Timer = MainWindowTests.AnswerDialogs("", DialogResult.Yes)
        ' Two windows come up in turn. The first gets an empty text typed and is accepted; the
        ' second, the question, is answered Yes.
        Assert.True(RestoreOperations.ChooseRestoreTarget(target, name))
        ' Enabled is read before the Stop, because only a timer that stopped itself shows that
        ' both windows came up. The Stop then ends the timer if fewer did.
        Dim asked As Boolean = Not boxes.Enabled
        boxes.Stop()
        Assert.True(asked)
        ' Accepting and answering Yes keep the folder and name as given.
        Assert.Equal({folder, "f.txt"}, {target, name})
    End Sub

    <Fact>
    Public Sub FileListThatTheServerRefusesKeepsItsErrorShown()
        Dim f As RestoreForm = OpenFolder(Upload({8}))
        ' A wrong local password makes the server refuse the list. The right password is put back
        ' before the check, so the label text must come from the refused call.
        UserInfos.SetLocalPassword("wrong")
        RefreshFileList(Pc)
        UserInfos.SetLocalPassword(TestSupport.Pass)
        Assert.Equal(StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAZABlAHAAdQBpAHMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4A"), f.RestoreFormToolStripStatusLabel.Text)
    End Sub

    <Fact>
    Public Sub ProtectsUnprotectsDeletesAndUndeletesAFile()
        Dim f As RestoreForm = OpenFolder(Upload({9}))
        ' The file id as text, compared later with sub-item 5 of the trash rows.
        Dim fileId As String = SelectFile(f).SubItems(7).Text
        ' P marks the file protected, an empty status clears it, and D moves it to the trash;
        ' sub-item 1 shows the status.
        ChangeSelectedFileStatus(Pc, "P")
        Assert.Equal("P", SelectFile(f).SubItems(1).Text)
        ChangeSelectedFileStatus(Pc, "")
        Assert.Equal("", SelectFile(f).SubItems(1).Text)
        ChangeSelectedFileStatus(Pc, "D")

        ' A new trash window lists this computer's deleted files. Undeleting removes the row, and
        ' after the file list is refreshed the file shows an empty status again.
        Global.My.MyProject.Forms.TrashForm = Nothing
        Dim t As TrashForm = Global.My.MyProject.Forms.TrashForm
        t.Show()
        t.DeletedFileListView.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(5).Text = fileId).Selected = True
        UndeleteSelectedFile(Pc)
        Assert.DoesNotContain(t.DeletedFileListView.Items.Cast(Of ListViewItem), Function(i) i.SubItems(5).Text = fileId)
        t.Close()
        RefreshFileList(Pc)
        Assert.Equal("", SelectFile(f).SubItems(1).Text)
    End Sub

    <Fact>
    Public Sub EmptyingTheTrashErasesOnlyTheChosenComputersTrash()
        ' A second computer of the account, its key known here, with a deleted file of its own
        Const Other As String = "AUTREPC"
        ' Encrypts a text with Key and writes it as hex, the form in which names are passed to the
        ' server here.
        Dim hex As Func(Of String, String) = Function(t) Utilities.byte2hex(SymetricEncryption.encryptRijndaelWithPassPhrase(Key, Utilities.string2byte(t)))
        ' The second computer is registered and given Key locally. One file is then backed up for
        ' it, found through its single folder and deleted, so its trash holds one file.
        Call New webservice.ServerRegisterComputer.filewsdl().ServerRegisterComputer(TestSupport.User, TestSupport.Pass, Other)
        Call New ComputerListManager().SetComputerPassphrase(Other, Key)
        Dim backupId As Long = New webservice.ServerInitialiseBackup.filewsdl().ServerInitialiseBackup(TestSupport.User, TestSupport.Pass, Other, hex(Other))
        Call New webservice.ServerInitialiseFileTransfer.filewsdl().ServerInitialiseFileTransfer(TestSupport.User, TestSupport.Pass, Other, backupId, hex("g.txt"), hex("d"), 1, "2024-01-01 10:00:00", 1, 0, "", "NONE", "NONE")
        Dim folder As webservice.ServerListDir.Directory = WebServices.ServerListDir(TestSupport.User, TestSupport.Pass, Other).Single()
        Dim fileId As Long = WebServices.ServerListFiles(TestSupport.User, TestSupport.Pass, Other, folder.dirId).Single().fileId
        WebServices.ServerDeleteFile(TestSupport.User, TestSupport.Pass, Other, fileId, hex("g.txt"))
        ' and one of this computer's
        Dim f As RestoreForm = OpenFolder(Upload({3}))
        SelectFile(f)
        ChangeSelectedFileStatus(Pc, "D")

        ' With the second computer chosen in the window, the confirmation is answered OK and only
        ' that computer's trash is erased.
        f.ComputerNameComboBox.SelectedItem = Other
        Dim box As Timer = MainWindowTests.AnswerNextMsgBox(DialogResult.OK)
        Assert.True(ConfirmAndEraseDeletedFiles())
        Assert.False(box.Enabled)
        Assert.Empty(WebServices.ServerListDeletedFiles(TestSupport.User, TestSupport.Pass, Other))
        Assert.NotEmpty(WebServices.ServerListDeletedFiles(TestSupport.User, TestSupport.Pass, Pc))
    End Sub

    <Fact>
    Public Sub DeletesAFolderOnlyOnceItHoldsNoFile()
        Dim f As RestoreForm = OpenFolder(Upload({5}))
        Dim node As TreeNode = f.DirTreeView.SelectedNode
        ' The folder still holds a file, so the delete is refused with a message in the status bar
        ' and the node keeps its name.
        DeleteRemoteDirectory(Pc)
        Assert.Equal(StringHelpers.StringDecoder.DecodeBase64Unicode("TABlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAGMAbwBuAHQAaQBlAG4AdAAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACwAIABpAGwAIABuAGUAIABwAGUAdQB0ACAAcABhAHMAIADqAHQAcgBlACAAcwB1AHAAcAByAGkAbQDpAA=="), f.RestoreFormToolStripStatusLabel.Text)
        SelectFile(f)
        ' Once the file is deleted and the trash erased, the folder is empty, and the delete then
        ' marks its node DELETED.
        ChangeSelectedFileStatus(Pc, "D")
        Assert.True(WebServices.ServerEraseDeletedFiles(TestSupport.User, TestSupport.Pass, Pc))
        DeleteRemoteDirectory(Pc)
        Assert.Equal("DELETED", node.Name)
    End Sub

    <Fact>
    Public Sub TryBuildNodePathNeedsALiveFolderNode()
        ' The root is the computer node. Below it sit a drive node named "3" and a folder node
        ' named "12", each name being the folder's id.
        Dim computer As New TreeNode("PC") With {.Name = "PC"}
        Dim docs As TreeNode = computer.Nodes.Add("3", "C:").Nodes.Add("12", "Docs")
        Dim id As Long, p As String = "", n As String = ""
        ' For a folder node, the id is read from its Name, the path joins the node texts below the
        ' computer with \, and the name is the node's own text.
        Assert.True(TryBuildNodePath(docs, id, p, n))
        Assert.Equal({"12", "C:\Docs", "Docs"}, {CStr(id), p, n})
        ' The computer node itself, a missing node and a node marked DELETED all give no path.
        Assert.False(TryBuildNodePath(computer, id, p, n))
        Assert.False(TryBuildNodePath(Nothing, id, p, n))
        docs.Name = "DELETED"
        Assert.False(TryBuildNodePath(docs, id, p, n))
    End Sub

    <Theory>
    <InlineData("", True, True, True, True, False)>
    <InlineData("D", False, False, False, False, False)>
    <InlineData("P", True, True, False, False, True)>
    Public Sub FileMenuFollowsTheFileStatus(status As String, restore As Boolean, purge As Boolean, delete As Boolean, protect As Boolean, unprotect As Boolean)
        Dim f As RestoreForm = Global.My.MyProject.Forms.RestoreForm
        ' CreateControl creates the list's handle without showing the window.
        f.FileListView.CreateControl()
        f.FileListView.Items.Clear()
        ' Selecting loads the versions of file id 0 (sub-item 7): none.
        f.FileListView.Items.Add("f.txt").SubItems.AddRange({status, "", "", "", "", "", "0"})
        f.FileListView.Items(0).Selected = True
        UpdateFileMenuVisibility()
        ' The theory's rows: a normal file shows every action except unprotect, a deleted file
        ' shows none, and a protected file shows restore, purge and unprotect.
        Assert.Equal({restore, purge, delete, protect, unprotect}, {f.RestoreFileMenuItem.Available, f.PurgeFileMenuItem.Available, f.DeleteFileMenuItem.Available, f.ProtectFileMenuItem.Available, f.UnprotectFileMenuItem.Available})
    End Sub

    <Fact>
    Public Sub ComparerSortsDatesThenNumbersThenText()
        Dim c As New ListViewItemComparer(0, SortOrder.Ascending)
        ' Dates compare as dates: 10:00 comes after 9:00, although "1" sorts before "9" as text.
        Assert.True(c.Compare(New ListViewItem("2020-01-02 10:00"), New ListViewItem("2020-01-02 9:00")) > 0)
        ' Numbers compare as numbers, so 9 comes before 10. Other text compares in order, a before
        ' b, and descending order reverses the sign.
        Assert.True(c.Compare(New ListViewItem("9"), New ListViewItem("10")) < 0)
        Assert.True(c.Compare(New ListViewItem("b"), New ListViewItem("a")) > 0)
        Assert.True(New ListViewItemComparer(0, SortOrder.Descending).Compare(New ListViewItem("9"), New ListViewItem("10")) > 0)
    End Sub

    <Theory>
    <InlineData("f.txt", True)>
    <InlineData("", False)>
    <InlineData(". .", False)>
    <InlineData("a/b", False)>
    Public Sub RestoresOnlyNamesThatStayInTheirFolder(name As String, ok As Boolean)
        ' The check is Private and Shared, so it is reached by reflection. An empty name, ". ."
        ' and a name containing / are all refused.
        Dim check As MethodInfo = GetType(RestoreOperations).GetMethod("IsSinglePathComponent", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.Equal(ok, check.Invoke(Nothing, {name}))
    End Sub
End Class
