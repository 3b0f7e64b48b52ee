Imports StringHelpers
Imports BackupIx.Application

Namespace BackupRestore2
Partial Module BackupHelpers

    Public Sub UpdateFileMenuVisibility()
        ' SelectedItems(0) requires at least one selected item, or it throws. With MultiSelect on,
        ' only the first selected item decides the menu. SubItems(1) is the second column added in
        ' ConfigureListColumns.
        Dim status As String = MyServices2.MyForms.RestoreFormInstance.FileListView.SelectedItems(0).SubItems(1).Text
        ' A status that matches none of these branches leaves every menu item as the previous call
        ' set it.
        If status = "" Then
            MyServices2.MyForms.RestoreFormInstance.RestoreFileMenuItem.Visible = True
            MyServices2.MyForms.RestoreFormInstance.PurgeFileMenuItem.Visible = True
            MyServices2.MyForms.RestoreFormInstance.DeleteFileMenuItem.Visible = True
            MyServices2.MyForms.RestoreFormInstance.ProtectFileMenuItem.Visible = True
            MyServices2.MyForms.RestoreFormInstance.UnprotectFileMenuItem.Visible = False
        ElseIf status = StringDecoder.DecodeBase64Unicode("RAA=") Then
            MyServices2.MyForms.RestoreFormInstance.RestoreFileMenuItem.Visible = False
            MyServices2.MyForms.RestoreFormInstance.PurgeFileMenuItem.Visible = False
            MyServices2.MyForms.RestoreFormInstance.DeleteFileMenuItem.Visible = False
            MyServices2.MyForms.RestoreFormInstance.ProtectFileMenuItem.Visible = False
            MyServices2.MyForms.RestoreFormInstance.UnprotectFileMenuItem.Visible = False
        ElseIf status = StringDecoder.DecodeBase64Unicode("UAA=") Then
            MyServices2.MyForms.RestoreFormInstance.RestoreFileMenuItem.Visible = True
            MyServices2.MyForms.RestoreFormInstance.PurgeFileMenuItem.Visible = True
            MyServices2.MyForms.RestoreFormInstance.DeleteFileMenuItem.Visible = False
            MyServices2.MyForms.RestoreFormInstance.ProtectFileMenuItem.Visible = False
            MyServices2.MyForms.RestoreFormInstance.UnprotectFileMenuItem.Visible = True
        End If
    End Sub

    Public Sub RefreshFileList(ByVal path As String)
        SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzAC4ALgAuAA=="))
        ' The status text is set before and after this call, so the second message appears only
        ' once the list is filled.
        PopulateServerFiles(path, MyServices2.MyForms.RestoreFormInstance.FileListView, MyServices2.MyForms.RestoreFormInstance.DirTreeView.SelectedNode)
        MyServices2.MyForms.RestoreFormInstance.FileListView.View = View.Details
        MyServices2.MyForms.RestoreFormInstance.VersionListView.Clear()
        SetStatusText(StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkA"))
    End Sub

    Public Sub ConfigureListColumns(ByVal listView As ListView)
            ' Clear removes columns as well as items, so repeated calls don't duplicate the
            ' columns added below.
            listView.Clear()
            listView.MultiSelect = True
            listView.BorderStyle = BorderStyle.Fixed3D
            listView.FullRowSelect = True
            listView.View = View.Details
            listView.Sorting = SortOrder.None
            ' Keep this column order, because UpdateFileMenuVisibility reads the status by its
            ' position (index 1).
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("TgBvAG0A"), 250, HorizontalAlignment.Left)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("UwB0AGEAdAB1AHQA"), 30, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("VABhAGkAbABsAGUA"), 100, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("TQBvAGQAaQBmAGkA6QAgAGwAZQA="), 120, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQA6QAgAGwAZQA="), 120, HorizontalAlignment.Right)
            listView.Columns.Add(StringDecoder.DecodeBase64Unicode("RABlAHIAbgBpAOgAcgBlACAAdgBlAHIAcwBpAG8AbgA="), 100, HorizontalAlignment.Right)
    End Sub
End Module
End Namespace
