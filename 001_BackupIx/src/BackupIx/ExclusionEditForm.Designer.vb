Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExclusionEditForm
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
        Me.ExtensionTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.ModifyButton = New System.Windows.Forms.Button()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("RQB4AHQAZQBuAHMAaQBvAG4AIAA6AA==")
        Me.ExtensionTextBox.Location = New System.Drawing.Point(150, 12)
        Me.ExtensionTextBox.Size = New System.Drawing.Size(120, 20)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("RABlAHMAYwByAGkAcAB0AGkAbwBuACAAOgA=")
        Me.DescriptionTextBox.Location = New System.Drawing.Point(150, 40)
        Me.DescriptionTextBox.Size = New System.Drawing.Size(330, 20)
        Me.ModifyButton.Location = New System.Drawing.Point(250, 80)
        Me.ModifyButton.Size = New System.Drawing.Size(110, 23)
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("VgBhAGwAaQBkAGUAcgA=")
        Me.CancButton.Location = New System.Drawing.Point(370, 80)
        Me.CancButton.Size = New System.Drawing.Size(110, 23)
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.ClientSize = New System.Drawing.Size(494, 115)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ExtensionTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.CancButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ARQBkAGkAdABGAG8AcgBtAA==")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("RQB4AHQAZQBuAHMAaQBvAG4AIABlAHgAYwBsAHUAZQA=")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ExtensionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
    Friend WithEvents CancButton As System.Windows.Forms.Button
End Class
End Namespace
