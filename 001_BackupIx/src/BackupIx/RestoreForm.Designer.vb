Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RestoreForm
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ComputerLabel = New System.Windows.Forms.Label
        Me.ComputerNameComboBox = New System.Windows.Forms.ComboBox
        Me.TrashButton = New System.Windows.Forms.Button
        Me.DirTreeView = New System.Windows.Forms.TreeView
        Me.DirContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreDirMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteDirMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FileListView = New System.Windows.Forms.ListView
        Me.FileContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreFileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PurgeFileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteFileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ProtectFileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnprotectFileMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VersionListView = New System.Windows.Forms.ListView
        Me.VersionContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreVersionMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreFormStatusStrip = New System.Windows.Forms.StatusStrip
        Me.RestoreFormToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.RestoreFormProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.RestoreSaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.DirContextMenuStrip.SuspendLayout()
        Me.FileContextMenuStrip.SuspendLayout()
        Me.VersionContextMenuStrip.SuspendLayout()
        Me.RestoreFormStatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'ComputerLabel
        '
        Me.ComputerLabel.AutoSize = True
        Me.ComputerLabel.Location = New System.Drawing.Point(12, 15)
        Me.ComputerLabel.Name = StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAYQBiAGUAbAA=")
        Me.ComputerLabel.Text = StringDecoder.DecodeBase64Unicode("TwByAGQAaQBuAGEAdABlAHUAcgAgADoA")
        '
        'ComputerNameComboBox
        '
        Me.ComputerNameComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComputerNameComboBox.Location = New System.Drawing.Point(90, 12)
        Me.ComputerNameComboBox.Name = StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAE4AYQBtAGUAQwBvAG0AYgBvAEIAbwB4AA==")
        Me.ComputerNameComboBox.Size = New System.Drawing.Size(250, 21)
        Me.ComputerNameComboBox.TabIndex = 0
        '
        'TrashButton
        '
        Me.TrashButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TrashButton.Location = New System.Drawing.Point(672, 10)
        Me.TrashButton.Name = StringDecoder.DecodeBase64Unicode("VAByAGEAcwBoAEIAdQB0AHQAbwBuAA==")
        Me.TrashButton.Size = New System.Drawing.Size(110, 23)
        Me.TrashButton.TabIndex = 1
        Me.TrashButton.Text = StringDecoder.DecodeBase64Unicode("QwBvAHIAYgBlAGkAbABsAGUA")
        Me.TrashButton.UseVisualStyleBackColor = True
        '
        'DirTreeView
        '
        Me.DirTreeView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DirTreeView.ContextMenuStrip = Me.DirContextMenuStrip
        Me.DirTreeView.HideSelection = False
        Me.DirTreeView.Location = New System.Drawing.Point(12, 42)
        Me.DirTreeView.Name = StringDecoder.DecodeBase64Unicode("RABpAHIAVAByAGUAZQBWAGkAZQB3AA==")
        Me.DirTreeView.Size = New System.Drawing.Size(250, 480)
        Me.DirTreeView.TabIndex = 2
        '
        'DirContextMenuStrip
        '
        Me.DirContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreDirMenuItem, Me.DeleteDirMenuItem})
        Me.DirContextMenuStrip.Name = StringDecoder.DecodeBase64Unicode("RABpAHIAQwBvAG4AdABlAHgAdABNAGUAbgB1AFMAdAByAGkAcAA=")
        '
        'RestoreDirMenuItem
        '
        Me.RestoreDirMenuItem.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBEAGkAcgBNAGUAbgB1AEkAdABlAG0A")
        Me.RestoreDirMenuItem.Text = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBlAHIAIABsAGUAIAByAOkAcABlAHIAdABvAGkAcgBlAA==")
        '
        'DeleteDirMenuItem
        '
        Me.DeleteDirMenuItem.Name = StringDecoder.DecodeBase64Unicode("RABlAGwAZQB0AGUARABpAHIATQBlAG4AdQBJAHQAZQBtAA==")
        Me.DeleteDirMenuItem.Text = StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGkAbQBlAHIAIABsAGUAIAByAOkAcABlAHIAdABvAGkAcgBlAA==")
        '
        'FileListView
        '
        Me.FileListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileListView.ContextMenuStrip = Me.FileContextMenuStrip
        Me.FileListView.HideSelection = False
        Me.FileListView.Location = New System.Drawing.Point(270, 42)
        Me.FileListView.Name = StringDecoder.DecodeBase64Unicode("RgBpAGwAZQBMAGkAcwB0AFYAaQBlAHcA")
        Me.FileListView.Size = New System.Drawing.Size(512, 300)
        Me.FileListView.TabIndex = 3
        '
        'FileContextMenuStrip
        '
        Me.FileContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreFileMenuItem, Me.PurgeFileMenuItem, Me.DeleteFileMenuItem, Me.ProtectFileMenuItem, Me.UnprotectFileMenuItem})
        Me.FileContextMenuStrip.Name = StringDecoder.DecodeBase64Unicode("RgBpAGwAZQBDAG8AbgB0AGUAeAB0AE0AZQBuAHUAUwB0AHIAaQBwAA==")
        '
        'RestoreFileMenuItem
        '
        Me.RestoreFileMenuItem.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBGAGkAbABlAE0AZQBuAHUASQB0AGUAbQA=")
        Me.RestoreFileMenuItem.Text = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBlAHIA")
        '
        'PurgeFileMenuItem
        '
        Me.PurgeFileMenuItem.Name = StringDecoder.DecodeBase64Unicode("UAB1AHIAZwBlAEYAaQBsAGUATQBlAG4AdQBJAHQAZQBtAA==")
        Me.PurgeFileMenuItem.Text = StringDecoder.DecodeBase64Unicode("UAB1AHIAZwBlAHIAIABsAGUAcwAgAGEAbgBjAGkAZQBuAG4AZQBzACAAdgBlAHIAcwBpAG8AbgBzAA==")
        '
        'DeleteFileMenuItem
        '
        Me.DeleteFileMenuItem.Name = StringDecoder.DecodeBase64Unicode("RABlAGwAZQB0AGUARgBpAGwAZQBNAGUAbgB1AEkAdABlAG0A")
        Me.DeleteFileMenuItem.Text = StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGkAbQBlAHIA")
        '
        'ProtectFileMenuItem
        '
        Me.ProtectFileMenuItem.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AdABlAGMAdABGAGkAbABlAE0AZQBuAHUASQB0AGUAbQA=")
        Me.ProtectFileMenuItem.Text = StringDecoder.DecodeBase64Unicode("UAByAG8AdADpAGcAZQByAA==")
        '
        'UnprotectFileMenuItem
        '
        Me.UnprotectFileMenuItem.Name = StringDecoder.DecodeBase64Unicode("VQBuAHAAcgBvAHQAZQBjAHQARgBpAGwAZQBNAGUAbgB1AEkAdABlAG0A")
        Me.UnprotectFileMenuItem.Text = StringDecoder.DecodeBase64Unicode("TgBlACAAcABsAHUAcwAgAHAAcgBvAHQA6QBnAGUAcgA=")
        '
        'VersionListView
        '
        Me.VersionListView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VersionListView.ContextMenuStrip = Me.VersionContextMenuStrip
        Me.VersionListView.HideSelection = False
        Me.VersionListView.Location = New System.Drawing.Point(270, 350)
        Me.VersionListView.Name = StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBMAGkAcwB0AFYAaQBlAHcA")
        Me.VersionListView.Size = New System.Drawing.Size(512, 172)
        Me.VersionListView.TabIndex = 4
        '
        'VersionContextMenuStrip
        '
        Me.VersionContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreVersionMenuItem})
        Me.VersionContextMenuStrip.Name = StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBDAG8AbgB0AGUAeAB0AE0AZQBuAHUAUwB0AHIAaQBwAA==")
        '
        'RestoreVersionMenuItem
        '
        Me.RestoreVersionMenuItem.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBWAGUAcgBzAGkAbwBuAE0AZQBuAHUASQB0AGUAbQA=")
        Me.RestoreVersionMenuItem.Text = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBlAHIAIABjAGUAdAB0AGUAIAB2AGUAcgBzAGkAbwBuAA==")
        '
        'RestoreFormStatusStrip
        '
        Me.RestoreFormStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreFormToolStripStatusLabel, Me.RestoreFormProgressBar})
        Me.RestoreFormStatusStrip.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBGAG8AcgBtAFMAdABhAHQAdQBzAFMAdAByAGkAcAA=")
        '
        'RestoreFormToolStripStatusLabel
        '
        Me.RestoreFormToolStripStatusLabel.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBGAG8AcgBtAFQAbwBvAGwAUwB0AHIAaQBwAFMAdABhAHQAdQBzAEwAYQBiAGUAbAA=")
        Me.RestoreFormToolStripStatusLabel.Spring = True
        Me.RestoreFormToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RestoreFormProgressBar
        '
        Me.RestoreFormProgressBar.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBGAG8AcgBtAFAAcgBvAGcAcgBlAHMAcwBCAGEAcgA=")
        Me.RestoreFormProgressBar.Size = New System.Drawing.Size(200, 16)
        Me.RestoreFormProgressBar.Visible = False
        '
        'RestoreForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 552)
        Me.Controls.Add(Me.ComputerLabel)
        Me.Controls.Add(Me.ComputerNameComboBox)
        Me.Controls.Add(Me.TrashButton)
        Me.Controls.Add(Me.DirTreeView)
        Me.Controls.Add(Me.FileListView)
        Me.Controls.Add(Me.VersionListView)
        Me.Controls.Add(Me.RestoreFormStatusStrip)
        Me.Name = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAZQBGAG8AcgBtAA==")
        Me.Text = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4A")
        Me.DirContextMenuStrip.ResumeLayout(False)
        Me.FileContextMenuStrip.ResumeLayout(False)
        Me.VersionContextMenuStrip.ResumeLayout(False)
        Me.RestoreFormStatusStrip.ResumeLayout(False)
        Me.RestoreFormStatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComputerLabel As System.Windows.Forms.Label
    Friend WithEvents ComputerNameComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TrashButton As System.Windows.Forms.Button
    Friend WithEvents DirTreeView As System.Windows.Forms.TreeView
    Friend WithEvents DirContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreDirMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteDirMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileListView As System.Windows.Forms.ListView
    Friend WithEvents FileContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurgeFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProtectFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnprotectFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VersionListView As System.Windows.Forms.ListView
    Friend WithEvents VersionContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreVersionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreFormStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents RestoreFormToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents RestoreFormProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents RestoreSaveFileDialog As System.Windows.Forms.SaveFileDialog
End Class
End Namespace
