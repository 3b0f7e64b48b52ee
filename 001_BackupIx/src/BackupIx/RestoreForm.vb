Imports BackupRestore2
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Restore window: the account's computers, a computer's server folders, a folder's files and a
''' file's versions. The work is done by BackupHelpers for the computer chosen in the combo box.
''' </summary>
Public Class RestoreForm
    ''' <summary>
    ''' The starting value of -1 matches no column index, so the first click on any column sorts
    ''' ascending.
    ''' </summary>
    Private _sortColumn As Integer = -1
    ''' <summary>
    ''' One sort state serves both list views. For example, after ascending on column 1 of
    ''' FileListView, a click on column 1 of VersionListView sorts that list descending.
    ''' </summary>
    Private _sortOrder As SortOrder = SortOrder.Ascending

    Private Sub RestoreForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the computers are loaded here. The folder tree is filled when a computer is chosen
        ' in the combo box.
        ConnectAndLoadComputers()
    End Sub

    Private Sub ComputerNameComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComputerNameComboBox.SelectedIndexChanged
        ' The folder names can only be read with a passphrase the server accepts.
        If EnsureComputerPassphrase(ComputerNameComboBox.Text) Then
            ShowDirectory(ComputerNameComboBox.Text)
        Else
            ' On refusal all three views are emptied, so nothing from the previously chosen
            ' computer stays on screen.
            DirTreeView.Nodes.Clear()
            FileListView.Items.Clear()
            VersionListView.Items.Clear()
        End If
    End Sub

    Private Sub DirTreeView_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles DirTreeView.AfterSelect
        ' dirId, path and name are filled by TryBuildNodePath but not used here. RefreshFileList
        ' reads DirTreeView.SelectedNode itself.
        Dim dirId As Long
        Dim path As String = ""
        Dim name As String = ""
        ' The computer node and a deleted folder have no files to list.
        If TryBuildNodePath(e.Node, dirId, path, name) Then
            RefreshFileList(ComputerNameComboBox.Text)
        Else
            FileListView.Items.Clear()
            VersionListView.Items.Clear()
        End If
    End Sub

    Private Sub FileListView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileListView.SelectedIndexChanged
        ' The version list follows every change of the file selection, including a change that
        ' leaves nothing selected.
        LoadVersionList(ComputerNameComboBox.Text)
    End Sub

    ''' <summary>
    ''' One handler serves both lists, and sender is an Object, so ListViewItemSorter is set through
    ''' late binding. Assigning the sorter sorts at once. Repeated clicks on column 2 give ascending
    ''' (since -1 is not 2), then descending, then ascending again.
    ''' </summary>
    Private Sub ListView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles FileListView.ColumnClick, VersionListView.ColumnClick
        ' A second click on the same column reverses the order.
        If e.Column = _sortColumn AndAlso _sortOrder = SortOrder.Ascending Then
            _sortOrder = SortOrder.Descending
        Else
            _sortOrder = SortOrder.Ascending
        End If
        _sortColumn = e.Column
        sender.ListViewItemSorter = New ListViewItemComparer(e.Column, _sortOrder)
    End Sub

    Private Sub FileContextMenuStrip_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FileContextMenuStrip.Opening
        ' Cancelling on an empty selection matters because UpdateFileMenuVisibility reads
        ' SelectedItems(0).
        If FileListView.SelectedItems.Count = 0 Then
            e.Cancel = True
        Else
            UpdateFileMenuVisibility()
        End If
    End Sub

    Private Sub RestoreFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreFileMenuItem.Click
        RestoreSelectedFiles()
    End Sub

    Private Sub PurgeFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PurgeFileMenuItem.Click
        PurgeSelectedFile(ComputerNameComboBox.Text)
        ' The versions are reloaded after the purge, so the list shows only what remains.
        LoadVersionList(ComputerNameComboBox.Text)
    End Sub

    Private Sub DeleteFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteFileMenuItem.Click
        ' Delete and Protect pass the same two status codes that UpdateFileMenuVisibility compares
        ' against.
        ChangeSelectedFileStatus(ComputerNameComboBox.Text, StringDecoder.DecodeBase64Unicode("RAA="))
    End Sub

    Private Sub ProtectFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProtectFileMenuItem.Click
        ChangeSelectedFileStatus(ComputerNameComboBox.Text, StringDecoder.DecodeBase64Unicode("UAA="))
    End Sub

    Private Sub UnprotectFileMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnprotectFileMenuItem.Click
        ' The empty status is the one UpdateFileMenuVisibility treats as an unprotected, undeleted
        ' file.
        ChangeSelectedFileStatus(ComputerNameComboBox.Text, "")
    End Sub

    Private Sub RestoreVersionMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreVersionMenuItem.Click
        RestoreSelectedVersion(ComputerNameComboBox.Text)
    End Sub

    Private Sub RestoreDirMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreDirMenuItem.Click
        RestoreSelectedDirectory(ComputerNameComboBox.Text)
    End Sub

    Private Sub DeleteDirMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteDirMenuItem.Click
        DeleteRemoteDirectory(ComputerNameComboBox.Text)
    End Sub

    Private Sub TrashButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrashButton.Click
        ' ShowDialog returns only once TrashForm closes, so the refresh below sees its changes.
        ' TrashForm takes the computer from this form's ComputerNameComboBox.
        My.Forms.TrashForm.ShowDialog()
        ' Files undeleted or erased in the trash change the folder's list.
        DirTreeView_AfterSelect(DirTreeView, New TreeViewEventArgs(DirTreeView.SelectedNode))
    End Sub
End Class
End Namespace
