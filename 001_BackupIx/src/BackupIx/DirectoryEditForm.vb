Imports ConfigurationViews
Imports InputValidation
Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Adds a folder to the directory grid (ShowEmpty) or edits the grid's current row (ShowFilled);
''' the list is saved once the grid is updated.
''' </summary>
Public Class DirectoryEditForm
    ' The row being edited; Nothing when a new folder is added.
    Private _editedRow As DataGridViewRow
    ' The hidden encryption column is not shown here: an edited row keeps its value.
    Private _encryption As Boolean

    Public Sub ShowFilled()
        Dim row As DataGridViewRow = My.Forms.MainForm.DirectoryListDataGridView.CurrentRow
        If row Is Nothing Then Exit Sub
        _editedRow = row
        DirectoryNameTextBox.Text = CStr(row.Cells(0).Value)
        IncludeSubDirectoriesCheckBox.Checked = CBool(row.Cells(1).Value)
        VersionsTextBox.Text = CStr(row.Cells(2).Value)
        _encryption = CBool(row.Cells(3).Value)
        Me.Show()
    End Sub

    Public Sub ShowEmpty()
        _editedRow = Nothing
        DirectoryNameTextBox.Text = ""
        IncludeSubDirectoriesCheckBox.Checked = True
        VersionsTextBox.Text = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBzAFQAbwBLAGUAZQBwAA=="))
        _encryption = SettingManager.GetApplicationSettingDbl(StringDecoder.DecodeBase64Unicode("VQBzAGUAUABhAHMAcwBwAGgAcgBhAHMAZQA=")) = 1
        Me.Show()
    End Sub

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim newPath As String = ""
        If SettingsBinder.BrowseForFolder(StringDecoder.DecodeBase64Unicode("QwBoAG8AaQBzAGkAcwBzAGUAegAgAGwAZQAgAHIA6QBwAGUAcgB0AG8AaQByAGUAIADgACAAcwBhAHUAdgBlAGcAYQByAGQAZQByAA=="), DirectoryNameTextBox.Text, newPath) Then
            DirectoryNameTextBox.Text = newPath
        End If
    End Sub

    Private Sub ModifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        Dim grid As DataGridView = My.Forms.MainForm.DirectoryListDataGridView
        If DirectoryNameTextBox.Text = "" Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBlAHUAaQBsAGwAZQB6ACAAYwBoAG8AaQBzAGkAcgAgAHUAbgAgAHIA6QBwAGUAcgB0AG8AaQByAGUALgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' A folder already in the grid is refused, unless it is the edited row's own.
        If (_editedRow Is Nothing OrElse CStr(_editedRow.Cells(0).Value) <> DirectoryNameTextBox.Text) AndAlso SettingsBinder.ContainsDirectoryName(grid, DirectoryNameTextBox.Text) Then
            MsgBox(StringDecoder.DecodeBase64Unicode("QwBlACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgAGUAcwB0ACAAZADpAGoA4AAgAGQAYQBuAHMAIABsAGEAIABsAGkAcwB0AGUALgA="), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' The account keeps at most VersionsToKeep versions of a file.
        If Not InputValidator.ValidateNumericInRange(VersionsTextBox.Text, StringDecoder.DecodeBase64Unicode("TABlACAAbgBvAG0AYgByAGUAIABkAGUAIAB2AGUAcgBzAGkAbwBuAHMA"), 1, SettingManager.GetApplicationSettingDbl(StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBzAFQAbwBLAGUAZQBwAA=="))) Then
            Exit Sub
        End If
        If _editedRow Is Nothing Then
            grid.Rows.Add(DirectoryNameTextBox.Text, IncludeSubDirectoriesCheckBox.Checked, CInt(VersionsTextBox.Text), _encryption)
        Else
            _editedRow.SetValues(DirectoryNameTextBox.Text, IncludeSubDirectoriesCheckBox.Checked, CInt(VersionsTextBox.Text), _encryption)
        End If
        SettingsBinder.SaveDirectoryListFromGrid()
        Me.Close()
    End Sub

    Private Sub CancButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
