' Sets up the restore window: it checks the server, fills the computer picker, and rebuilds the
' directory, file and version views for a chosen computer. ConnectAndLoadComputers tests the
' connection first and asks the web service for the user's computers only if the test passes, then
' preselects the local machine. ShowDirectory resets the views and hands the tree to
' LoadServerTree. Both report progress through SetStatusText, which repaints the form so messages
' show during blocking work, and both show a wait cursor while they run.
Imports BackupIx

Namespace BackupRestore2
Partial Module BackupHelpers

    ''' <summary>
    ''' A single engine shared by the module; WithEvents lets its events be handled through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents BackupEngine As New LibraryIx.BackupFileEngine(10, 60000)

    Public Sub ConnectAndLoadComputers()
        RestoreForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        RestoreForm.RestoreFormProgressBar.Visible = False
        SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("VgDpAHIAaQBmAGkAYwBhAHQAaQBvAG4AIABkAGUAIABsAGEAIABjAG8AbgBuAGUAeABpAG8AbgAgAGEAdgBlAGMAIABsAGUAIABzAGUAcgB2AGUAdQByAC4ALgAuAA=="))

        Dim remark As String = ""
        ' If the test fails, the remark is shown in a critical dialog and also left in the status
        ' bar, and no computer list is requested.
        If Not LibraryIx.ServerInfos.TestServerConnection(remark) Then
            MsgBox(remark, MsgBoxStyle.Critical)
            SetStatusText(remark)
        Else
            SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAUABDAC4ALgAuAA=="))
            ' A False result still falls through to the local-machine selection below, which then
            ' matches against whatever items the combo box already holds.
            Dim loaded As Boolean = LoadComputerList()

            SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAUABDAC4ALgAuAA=="))
            If Not loaded Then SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAYwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAUABDAA=="))
            ' Select the local computer
            For Each item As Object In RestoreForm.ComputerNameComboBox.Items
                ' The first item equal to the local machine name is selected; if nothing matches,
                ' the current selection stays as it was.
                If item = My.Computer.Name Then
                    RestoreForm.ComputerNameComboBox.SelectedItem = item
                    Exit For
                End If
            Next
        End If
        RestoreForm.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub

    Public Sub ShowDirectory(ByVal computerName As String)
        RestoreForm.Cursor = System.Windows.Forms.Cursors.WaitCursor
        SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAcgDpAHAAZQByAHQAbwBpAHIAZQBzAC4ALgAuAA=="))
        RestoreForm.DirTreeView.Nodes.Clear()
        RestoreForm.FileListView.Clear()
        RestoreForm.VersionListView.Clear()

        ' A new ImageList is built on every call and replaces the tree's previous one, with each
        ' bitmap registered under a string key.
        Dim images As New System.Windows.Forms.ImageList
        images.Images.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("YwBvAG0AcAB1AHQAZQByAA=="), ProjectResources.ResourceAccessor.ComputerBitmap)
        images.Images.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("ZAByAGkAdgBlAA=="), ProjectResources.ResourceAccessor.DriveBitmap)
        images.Images.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("YwBsAG8AcwBlAGQARgBvAGwAZABlAHIA"), ProjectResources.ResourceAccessor.ClosedFolderBitmap)
        images.Images.Add(StringHelpers.StringDecoder.DecodeBase64Unicode("bwBwAGUAbgBGAG8AbABkAGUAcgA="), ProjectResources.ResourceAccessor.OpenFolderBitmap)
        RestoreForm.DirTreeView.ImageList = images
        RestoreForm.RestoreFormProgressBar.Visible = False
        RestoreForm.DirTreeView.ShowLines = True
        RestoreForm.DirTreeView.ShowPlusMinus = True

        ConfigureListColumns(RestoreForm.FileListView)
        LoadServerTree(RestoreForm.DirTreeView, computerName)
        SetStatusText(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAcgBnAGUAbQBlAG4AdAAgAHQAZQByAG0AaQBuAOkA"))
        RestoreForm.Cursor = System.Windows.Forms.Cursors.Arrow
    End Sub

    Private Function LoadComputerList() As Boolean
        Try
            Dim computers As LibraryIx.webservice.ServerListComputer.Computer() = LibraryIx.WebServices.ServerListComputer(LibraryIx.UserInfos.GetLocalUsername(), LibraryIx.UserInfos.GetLocalPassword())
            ' Returning before Clear keeps the previous entries when the service returns nothing;
            ' any exception also ends in False through the Catch.
            If computers Is Nothing Then Return False

            RestoreForm.ComputerNameComboBox.Items.Clear()
            For Each computer As LibraryIx.webservice.ServerListComputer.Computer In computers
                RestoreForm.ComputerNameComboBox.Items.Add(computer.computerName)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub SetStatusText(ByVal text As String)
        RestoreForm.RestoreFormToolStripStatusLabel.Text = text
        ' Refresh repaints at once, so the new text appears even while the caller keeps the UI
        ' thread busy.
        RestoreForm.Refresh()
    End Sub

    Public Sub InitializeProgressBar(ByVal max As Integer)
        RestoreForm.RestoreFormProgressBar.Minimum = 0
        RestoreForm.RestoreFormProgressBar.Maximum = max
        ' With Step 1 and Value 0, a bar set up with max 40 fills after 40 PerformStep calls.
        RestoreForm.RestoreFormProgressBar.Step = 1
        RestoreForm.RestoreFormProgressBar.Value = 0
        RestoreForm.RestoreFormProgressBar.Visible = True
    End Sub
End Module
End Namespace
