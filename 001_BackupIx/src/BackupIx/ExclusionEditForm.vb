Imports ConfigurationViews
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Adds an extension to the exclusion grid (ShowEmpty) or edits the grid's current row
''' (ShowFilled); the list is saved once the grid is updated.
''' </summary>
Public Class ExclusionEditForm
    ' The row being edited; Nothing when a new extension is added.
    Private _editedRow As DataGridViewRow

    Public Sub ShowFilled()
        Dim row As DataGridViewRow = My.Forms.MainForm.ExclusionListDataGridView.CurrentRow
        If row Is Nothing Then Exit Sub
        _editedRow = row
        ExtensionTextBox.Text = CStr(row.Cells(0).Value)
        DescriptionTextBox.Text = CStr(row.Cells(1).Value)
        Me.Show()
    End Sub

    Public Sub ShowEmpty()
        _editedRow = Nothing
        ExtensionTextBox.Text = ""
        DescriptionTextBox.Text = ""
        Me.Show()
    End Sub

    Private Sub ModifyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        Dim grid As DataGridView = My.Forms.MainForm.ExclusionListDataGridView
        If ExtensionTextBox.Text = "" Then
            MsgBox(StringDecoder.DecodeBase64Unicode("VgBlAHUAaQBsAGwAZQB6ACAAcwBhAGkAcwBpAHIAIAB1AG4AZQAgAGUAeAB0AGUAbgBzAGkAbwBuAC4A"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' An extension already in the grid is refused, unless it is the edited row's own.
        If (_editedRow Is Nothing OrElse CStr(_editedRow.Cells(0).Value) <> ExtensionTextBox.Text) AndAlso SettingsBinder.ContainsExclusionName(grid, ExtensionTextBox.Text) Then
            MsgBox(StringDecoder.DecodeBase64Unicode("QwBlAHQAdABlACAAZQB4AHQAZQBuAHMAaQBvAG4AIABlAHMAdAAgAGQA6QBqAOAAIABkAGEAbgBzACAAbABhACAAbABpAHMAdABlAC4A"), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If _editedRow Is Nothing Then
            grid.Rows.Add(ExtensionTextBox.Text, DescriptionTextBox.Text)
        Else
            _editedRow.SetValues(ExtensionTextBox.Text, DescriptionTextBox.Text)
        End If
        SettingsBinder.SaveExclusionListFromGrid()
        Me.Close()
    End Sub

    Private Sub CancButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
