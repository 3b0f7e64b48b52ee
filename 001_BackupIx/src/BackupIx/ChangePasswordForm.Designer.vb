Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangePasswordForm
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
        Me.OldPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NewPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ConfirmPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ModifyButton = New System.Windows.Forms.Button()
        Me.CancButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("QQBuAGMAaQBlAG4AIABtAG8AdAAgAGQAZQAgAHAAYQBzAHMAZQAgADoA")
        Me.OldPasswordTextBox.Location = New System.Drawing.Point(200, 17)
        Me.OldPasswordTextBox.Size = New System.Drawing.Size(200, 20)
        Me.OldPasswordTextBox.UseSystemPasswordChar = True
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("TgBvAHUAdgBlAGEAdQAgAG0AbwB0ACAAZABlACAAcABhAHMAcwBlACAAOgA=")
        Me.NewPasswordTextBox.Location = New System.Drawing.Point(200, 45)
        Me.NewPasswordTextBox.Size = New System.Drawing.Size(200, 20)
        Me.NewPasswordTextBox.UseSystemPasswordChar = True
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4AIAA6AA==")
        Me.ConfirmPasswordTextBox.Location = New System.Drawing.Point(200, 73)
        Me.ConfirmPasswordTextBox.Size = New System.Drawing.Size(200, 20)
        Me.ConfirmPasswordTextBox.UseSystemPasswordChar = True
        Me.ModifyButton.Location = New System.Drawing.Point(250, 115)
        Me.ModifyButton.Size = New System.Drawing.Size(110, 23)
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("VgBhAGwAaQBkAGUAcgA=")
        Me.CancButton.Location = New System.Drawing.Point(370, 115)
        Me.CancButton.Size = New System.Drawing.Size(110, 23)
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.ClientSize = New System.Drawing.Size(494, 150)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OldPasswordTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.NewPasswordTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ConfirmPasswordTextBox)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.CancButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkAEYAbwByAG0A")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAcgAgAGwAZQAgAG0AbwB0ACAAZABlACAAcABhAHMAcwBlAA==")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OldPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NewPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ConfirmPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
    Friend WithEvents CancButton As System.Windows.Forms.Button
End Class
End Namespace
