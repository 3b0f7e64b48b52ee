Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DirectoryEditForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DirectoryNameTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.IncludeSubDirectoriesCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.VersionsTextBox = New System.Windows.Forms.TextBox()
        Me.ModifyButton = New System.Windows.Forms.Button()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("UgDpAHAAZQByAHQAbwBpAHIAZQAgADoA")
        Me.DirectoryNameTextBox.Location = New System.Drawing.Point(220, 12)
        Me.DirectoryNameTextBox.Size = New System.Drawing.Size(170, 20)
        Me.DirectoryNameTextBox.ReadOnly = True
        Me.BrowseButton.Location = New System.Drawing.Point(396, 11)
        Me.BrowseButton.Size = New System.Drawing.Size(84, 23)
        Me.BrowseButton.Text = StringDecoder.DecodeBase64Unicode("UABhAHIAYwBvAHUAcgBpAHIALgAuAC4A")
        Me.IncludeSubDirectoriesCheckBox.AutoSize = True
        Me.IncludeSubDirectoriesCheckBox.Location = New System.Drawing.Point(12, 42)
        Me.IncludeSubDirectoriesCheckBox.Text = StringDecoder.DecodeBase64Unicode("SQBuAGMAbAB1AHIAZQAgAGwAZQBzACAAcwBvAHUAcwAtAHIA6QBwAGUAcgB0AG8AaQByAGUAcwA=")
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 73)
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("TgBvAG0AYgByAGUAIABkAGUAIAB2AGUAcgBzAGkAbwBuAHMAIADgACAAYwBvAG4AcwBlAHIAdgBlAHIAIAA6AA==")
        Me.VersionsTextBox.Location = New System.Drawing.Point(220, 70)
        Me.VersionsTextBox.Size = New System.Drawing.Size(60, 20)
        Me.ModifyButton.Location = New System.Drawing.Point(250, 105)
        Me.ModifyButton.Size = New System.Drawing.Size(110, 23)
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("VgBhAGwAaQBkAGUAcgA=")
        Me.CancButton.Location = New System.Drawing.Point(370, 105)
        Me.CancButton.Size = New System.Drawing.Size(110, 23)
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.ClientSize = New System.Drawing.Size(494, 140)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DirectoryNameTextBox)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.IncludeSubDirectoriesCheckBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.VersionsTextBox)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.CancButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkARQBkAGkAdABGAG8AcgBtAA==")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("UgDpAHAAZQByAHQAbwBpAHIAZQAgAOAAIABzAGEAdQB2AGUAZwBhAHIAZABlAHIA")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DirectoryNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents IncludeSubDirectoriesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents VersionsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
    Friend WithEvents CancButton As System.Windows.Forms.Button
End Class
End Namespace
