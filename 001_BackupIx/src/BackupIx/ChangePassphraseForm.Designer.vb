Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangePassphraseForm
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CurrentPassphraseTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NewPassphraseTextBox = New System.Windows.Forms.TextBox()
        Me.ModifyButton = New System.Windows.Forms.Button()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AcwBlAHIAdgBlAHoAIABjAGUAdAB0AGUAIABjAGwA6QAgADoAIABlAGwAbABlACAAcwBlAHUAbABlACAAcABlAHIAbQBlAHQAIABkAGUAIAByAGUAcwB0AGEAdQByAGUAcgAgAGwAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAYwByAHkAcAB0AOkAcwAuAA==")
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("QwBsAOkAIABhAGMAdAB1AGUAbABsAGUAIAA6AA==")
        Me.CurrentPassphraseTextBox.Location = New System.Drawing.Point(150, 45)
        Me.CurrentPassphraseTextBox.Size = New System.Drawing.Size(330, 20)
        Me.CurrentPassphraseTextBox.ReadOnly = True
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Text = StringDecoder.DecodeBase64Unicode("TgBvAHUAdgBlAGwAbABlACAAYwBsAOkAIAA6AA==")
        Me.NewPassphraseTextBox.Location = New System.Drawing.Point(150, 73)
        Me.NewPassphraseTextBox.Size = New System.Drawing.Size(330, 20)
        Me.ModifyButton.Location = New System.Drawing.Point(250, 115)
        Me.ModifyButton.Size = New System.Drawing.Size(110, 23)
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("VgBhAGwAaQBkAGUAcgA=")
        Me.CancButton.Location = New System.Drawing.Point(370, 115)
        Me.CancButton.Size = New System.Drawing.Size(110, 23)
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.ClientSize = New System.Drawing.Size(494, 150)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CurrentPassphraseTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NewPassphraseTextBox)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.CancButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAUABhAHMAcwBwAGgAcgBhAHMAZQBGAG8AcgBtAA==")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUA")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CurrentPassphraseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NewPassphraseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
    Friend WithEvents CancButton As System.Windows.Forms.Button
End Class
End Namespace
