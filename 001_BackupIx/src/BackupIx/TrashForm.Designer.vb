Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TrashForm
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
        Me.DeletedFileListView = New System.Windows.Forms.ListView
        Me.UndeleteButton = New System.Windows.Forms.Button
        Me.EraseButton = New System.Windows.Forms.Button
        Me.TrashFormStatusStrip = New System.Windows.Forms.StatusStrip
        Me.TrashFormToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.TrashFormProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.TrashFormStatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'DeletedFileListView
        '
        Me.DeletedFileListView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DeletedFileListView.HideSelection = False
        Me.DeletedFileListView.Location = New System.Drawing.Point(12, 12)
        Me.DeletedFileListView.Name = StringDecoder.DecodeBase64Unicode("RABlAGwAZQB0AGUAZABGAGkAbABlAEwAaQBzAHQAVgBpAGUAdwA=")
        Me.DeletedFileListView.Size = New System.Drawing.Size(670, 340)
        Me.DeletedFileListView.TabIndex = 0
        '
        'UndeleteButton
        '
        Me.UndeleteButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UndeleteButton.Location = New System.Drawing.Point(12, 360)
        Me.UndeleteButton.Name = StringDecoder.DecodeBase64Unicode("VQBuAGQAZQBsAGUAdABlAEIAdQB0AHQAbwBuAA==")
        Me.UndeleteButton.Size = New System.Drawing.Size(160, 23)
        Me.UndeleteButton.TabIndex = 1
        Me.UndeleteButton.Text = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBlAHIAIABsAGUAIABmAGkAYwBoAGkAZQByAA==")
        Me.UndeleteButton.UseVisualStyleBackColor = True
        '
        'EraseButton
        '
        Me.EraseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EraseButton.Location = New System.Drawing.Point(522, 360)
        Me.EraseButton.Name = StringDecoder.DecodeBase64Unicode("RQByAGEAcwBlAEIAdQB0AHQAbwBuAA==")
        Me.EraseButton.Size = New System.Drawing.Size(160, 23)
        Me.EraseButton.TabIndex = 2
        Me.EraseButton.Text = StringDecoder.DecodeBase64Unicode("VgBpAGQAZQByACAAbABhACAAYwBvAHIAYgBlAGkAbABsAGUA")
        Me.EraseButton.UseVisualStyleBackColor = True
        '
        'TrashFormStatusStrip
        '
        Me.TrashFormStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TrashFormToolStripStatusLabel, Me.TrashFormProgressBar})
        Me.TrashFormStatusStrip.Name = StringDecoder.DecodeBase64Unicode("VAByAGEAcwBoAEYAbwByAG0AUwB0AGEAdAB1AHMAUwB0AHIAaQBwAA==")
        '
        'TrashFormToolStripStatusLabel
        '
        Me.TrashFormToolStripStatusLabel.Name = StringDecoder.DecodeBase64Unicode("VAByAGEAcwBoAEYAbwByAG0AVABvAG8AbABTAHQAcgBpAHAAUwB0AGEAdAB1AHMATABhAGIAZQBsAA==")
        Me.TrashFormToolStripStatusLabel.Spring = True
        Me.TrashFormToolStripStatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TrashFormProgressBar
        '
        Me.TrashFormProgressBar.Name = StringDecoder.DecodeBase64Unicode("VAByAGEAcwBoAEYAbwByAG0AUAByAG8AZwByAGUAcwBzAEIAYQByAA==")
        Me.TrashFormProgressBar.Size = New System.Drawing.Size(200, 16)
        Me.TrashFormProgressBar.Visible = False
        '
        'TrashForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 416)
        Me.Controls.Add(Me.DeletedFileListView)
        Me.Controls.Add(Me.UndeleteButton)
        Me.Controls.Add(Me.EraseButton)
        Me.Controls.Add(Me.TrashFormStatusStrip)
        Me.Name = StringDecoder.DecodeBase64Unicode("VAByAGEAcwBoAEYAbwByAG0A")
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBvAHIAYgBlAGkAbABsAGUA")
        Me.TrashFormStatusStrip.ResumeLayout(False)
        Me.TrashFormStatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DeletedFileListView As System.Windows.Forms.ListView
    Friend WithEvents UndeleteButton As System.Windows.Forms.Button
    Friend WithEvents EraseButton As System.Windows.Forms.Button
    Friend WithEvents TrashFormStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents TrashFormToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TrashFormProgressBar As System.Windows.Forms.ToolStripProgressBar
End Class
End Namespace
