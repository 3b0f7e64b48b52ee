Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeUsernameForm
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
        Me.UsernameTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ModifyButton = New System.Windows.Forms.Button()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("UwBhAGkAcwBpAHMAcwBlAHoAIABsAGUAIABuAG8AbQAgAGQAJwB1AHQAaQBsAGkAcwBhAHQAZQB1AHIAIABlAHQAIABsAGUAIABtAG8AdAAgAGQAZQAgAHAAYQBzAHMAZQAgAGQAdQAgAGMAbwBtAHAAdABlACAA4AAgAHUAdABpAGwAaQBzAGUAcgAuAA==")
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAOgA=")
        Me.UsernameTextBox.Location = New System.Drawing.Point(200, 45)
        Me.UsernameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Text = StringDecoder.DecodeBase64Unicode("TQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIAA6AA==")
        Me.PasswordTextBox.Location = New System.Drawing.Point(200, 73)
        Me.PasswordTextBox.Size = New System.Drawing.Size(200, 20)
        Me.PasswordTextBox.UseSystemPasswordChar = True
        Me.ModifyButton.Location = New System.Drawing.Point(250, 115)
        Me.ModifyButton.Size = New System.Drawing.Size(110, 23)
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("VgBhAGwAaQBkAGUAcgA=")
        Me.CancButton.Location = New System.Drawing.Point(370, 115)
        Me.CancButton.Size = New System.Drawing.Size(110, 23)
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.ClientSize = New System.Drawing.Size(494, 150)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.UsernameTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PasswordTextBox)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.CancButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAVQBzAGUAcgBuAGEAbQBlAEYAbwByAG0A")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAcgAgAGQAJwB1AHQAaQBsAGkAcwBhAHQAZQB1AHIA")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
    Friend WithEvents CancButton As System.Windows.Forms.Button
End Class
End Namespace
