' Manages the restore form's file list through the shared My.Forms.RestoreForm instance.
' ConfigureListColumns lays out six detail columns, and RefreshFileList fills the list for the
' directory node selected in the tree. UpdateFileMenuVisibility sets which file menu items are
' shown from the status text of the selected row. Column labels and status texts are decoded with
' StringDecoder.
Imports StringHelpers

Namespace BackupRestore2
Partial Module BackupHelpers

    ''' <summary>
    ''' Needs at least one selected row, because SelectedItems(0) throws on an empty selection. Only
    ''' the first selected row's status (sub-item index 1) decides the menu, and a status matching
    ''' none of the three cases leaves every item as it was.
    ''' </summary>
    Public Sub UpdateFileMenuVisibility()
        Dim status As String = My.Forms.RestoreForm.FileListView.SelectedItems(0).SubItems(1).Text
        If status = "" Then
            My.Forms.RestoreForm.RestoreFileMenuItem.Visible = True
            My.Forms.RestoreForm.PurgeFileMenuItem.Visible = True
            My.Forms.RestoreForm.DeleteFileMenuItem.Visible = True
            My.Forms.RestoreForm.ProtectFileMenuItem.Visible = True
            My.Forms.RestoreForm.UnprotectFileMenuItem.Visible = False
        ElseIf status = StringDecoder.DecodeBase64Unicode("RAA=") Then
            My.Forms.RestoreForm.RestoreFileMenuItem.Visible = False
            My.Forms.RestoreForm.PurgeFileMenuItem.Visible = False
            My.Forms.RestoreForm.DeleteFileMenuItem.Visible = False
            My.Forms.RestoreForm.ProtectFileMenuItem.Visible = False
            My.Forms.RestoreForm.UnprotectFileMenuItem.Visible = False
        ElseIf status = StringDecoder.DecodeBase64Unicode("UAA=") Then
            My.Forms.RestoreForm.RestoreFileMenuItem.Visible = True
            My.Forms.RestoreForm.PurgeFileMenuItem.Visible = True
            My.Forms.RestoreForm.DeleteFileMenuItem.Visible = False
            My.Forms.RestoreForm.ProtectFileMenuItem.Visible = False
            My.Forms.RestoreForm.UnprotectFileMenuItem.Visible = True
        End If
    End Sub

    Public Sub RefreshFileList(ByVal computerName As String)
        SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzAC4ALgAuAA=="))
        Dim loaded As Boolean = PopulateServerFiles(computerName, My.Forms.RestoreForm.FileListView, My.Forms.RestoreForm.DirTreeView.SelectedNode)
        My.Forms.RestoreForm.FileListView.View = View.Details
        ' Cleared on every refresh, whether or not the load succeeded, so versions from an earlier
        ' selection are not left on screen.
        My.Forms.RestoreForm.VersionListView.Clear()
        ' A failed load keeps the error status that PopulateServerFiles set.
        If loaded Then SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkA"))
    End Sub

    ''' <summary>
    ''' Clear removes the existing columns as well as the items, so calling this again does not
    ''' duplicate columns. The second column added is the status text that UpdateFileMenuVisibility
    ''' reads.
    ''' </summary>
    Public Sub ConfigureListColumns(ByVal listView As ListView)
            listView.Clear()
            listView.MultiSelect = True
            listView.BorderStyle = BorderStyle.Fixed3D
            listView.FullRowSelect = True
            listView.View = View.Details
            listView.Sorting = SortOrder.None
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("TgBvAG0A"), 250, HorizontalAlignment.Left)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("UwB0AGEAdAB1AHQA"), 30, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("VABhAGkAbABsAGUA"), 100, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("TQBvAGQAaQBmAGkA6QAgAGwAZQA="), 120, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQA6QAgAGwAZQA="), 120, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("RABlAHIAbgBpAOgAcgBlACAAdgBlAHIAcwBpAG8AbgA="), 100, HorizontalAlignment.Right)
    End Sub
End Module
End Namespace
