Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigurationWelcomeForm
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.OK_Button = New System.Windows.Forms.Button
        Me.ExitButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(14, 9)
        Me.Label1.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADEA")
        Me.Label1.TabIndex = 0
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("QgBpAGUAbgB2AGUAbgB1AGUAIABkAGEAbgBzACAAbAAnAGEAcwBzAGkAcwB0AGEAbgB0ACAAZABlACAAYwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgAgAGQAZQAgAEIAYQBjAGsAdQBwAEkAeAA=")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.Label4.Location = New System.Drawing.Point(14, 40)
        Me.Label4.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADQA")
        Me.Label4.Size = New System.Drawing.Size(488, 160)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = StringDecoder.DecodeBase64Unicode("QwBlAHQAIABhAHMAcwBpAHMAdABhAG4AdAAgAHYAYQAgAGMAbwBuAGYAaQBnAHUAcgBlAHIAIABCAGEAYwBrAHUAcABJAHgAIABlAG4AIAB0AHIAbwBpAHMAIADpAHQAYQBwAGUAcwAgADoAIABsAGEAIABjAG8AbgBuAGUAeABpAG8AbgAgAOAAIABpAG4AdABlAHIAbgBlAHQALAAgAGwAJwBlAG4AcgBlAGcAaQBzAHQAcgBlAG0AZQBuAHQAIABkAGUAIAB2AG8AdAByAGUAIABjAG8AbQBwAHQAZQAgAHUAdABpAGwAaQBzAGEAdABlAHUAcgAgAGUAdAAgAGQAZQAgAGMAZQB0ACAAbwByAGQAaQBuAGEAdABlAHUAcgAsACAAcAB1AGkAcwAgAGwAYQAgAGMAbADpACAAZABlACAAYwByAHkAcAB0AGEAZwBlACAAZABlACAAdgBvAHMAIABmAGkAYwBoAGkAZQByAHMALgAgAEMAbABpAHEAdQBlAHoAIABzAHUAcgAgAEMAbwBuAHQAaQBuAHUAZQByACAAcABvAHUAcgAgAGMAbwBtAG0AZQBuAGMAZQByAC4A")
        '
        'OK_Button
        '
        Me.OK_Button.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.OK_Button.Location = New System.Drawing.Point(344, 221)
        Me.OK_Button.Name = StringDecoder.DecodeBase64Unicode("TwBLAF8AQgB1AHQAdABvAG4A")
        Me.OK_Button.Size = New System.Drawing.Size(160, 22)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AdABpAG4AdQBlAHIAIAA+AD4A")
        '
        'ExitButton
        '
        Me.ExitButton.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ExitButton.Location = New System.Drawing.Point(12, 221)
        Me.ExitButton.Name = StringDecoder.DecodeBase64Unicode("RQB4AGkAdABCAHUAdAB0AG8AbgA=")
        Me.ExitButton.Size = New System.Drawing.Size(160, 22)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = StringDecoder.DecodeBase64Unicode("UQB1AGkAdAB0AGUAcgA=")
        '
        'ConfigurationWelcomeForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(516, 255)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ExitButton)
        Me.Name = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBXAGUAbABjAG8AbQBlAEYAbwByAG0A")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgA=")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
End Namespace
