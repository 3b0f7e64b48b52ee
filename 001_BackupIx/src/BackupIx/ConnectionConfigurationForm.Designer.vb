Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConnectionConfigurationForm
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
        Me.Label5 = New System.Windows.Forms.Label
        Me.ProxyServerTextBox = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ProxyPortTextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.ProxyUsernameTextBox = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ProxyPasswordTextBox = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ProxyDomainTextBox = New System.Windows.Forms.TextBox
        Me.UseIeParametersCheckBox = New System.Windows.Forms.CheckBox
        Me.ProxyNeededCheckBox = New System.Windows.Forms.CheckBox
        Me.CancButton = New System.Windows.Forms.Button
        Me.ModifyButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(14, 9)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("UABhAHIAYQBtAOgAdAByAGUAcwAgAGQAZQAgAGMAbwBuAG4AZQB4AGkAbwBuAA==")
        Me.Label1.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADEA")
        Me.Label1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.Label4.Location = New System.Drawing.Point(14, 32)
        Me.Label4.Size = New System.Drawing.Size(488, 40)
        Me.Label4.Text = StringDecoder.DecodeBase64Unicode("UwBpACAAdgBvAHQAcgBlACAAYQBjAGMA6ABzACAA4AAgAGkAbgB0AGUAcgBuAGUAdAAgAHAAYQBzAHMAZQAgAHAAYQByACAAdQBuACAAcwBlAHIAdgBlAHUAcgAgAHAAcgBvAHgAeQAsACAAdgBlAHUAaQBsAGwAZQB6ACAAaQBuAGQAaQBxAHUAZQByACAAcwBlAHMAIABwAGEAcgBhAG0A6AB0AHIAZQBzAC4AIABTAGkAbgBvAG4ALAAgAGMAbABpAHEAdQBlAHoAIABzAHUAcgAgAGMAbwBuAHQAaQBuAHUAZQByAC4A")
        Me.Label4.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADQA")
        Me.Label4.TabIndex = 2
        '
        'UseIeParametersCheckBox
        '
        Me.UseIeParametersCheckBox.AutoSize = True
        Me.UseIeParametersCheckBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.UseIeParametersCheckBox.Location = New System.Drawing.Point(17, 84)
        Me.UseIeParametersCheckBox.Text = StringDecoder.DecodeBase64Unicode("VQB0AGkAbABpAHMAZQByACAAbABlAHMAIABwAGEAcgBhAG0A6AB0AHIAZQBzACAAZAAnAEkAbgB0AGUAcgBuAGUAdAAgAEUAeABwAGwAbwByAGUAcgA=")
        Me.UseIeParametersCheckBox.Name = StringDecoder.DecodeBase64Unicode("VQBzAGUASQBlAFAAYQByAGEAbQBlAHQAZQByAHMAQwBoAGUAYwBrAEIAbwB4AA==")
        Me.UseIeParametersCheckBox.TabIndex = 3
        '
        'ProxyNeededCheckBox
        '
        Me.ProxyNeededCheckBox.AutoSize = True
        Me.ProxyNeededCheckBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ProxyNeededCheckBox.Location = New System.Drawing.Point(17, 107)
        Me.ProxyNeededCheckBox.Text = StringDecoder.DecodeBase64Unicode("VQB0AGkAbABpAHMAZQByACAAdQBuACAAcwBlAHIAdgBlAHUAcgAgAHAAcgBvAHgAeQA=")
        Me.ProxyNeededCheckBox.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAEMAaABlAGMAawBCAG8AeAA=")
        Me.ProxyNeededCheckBox.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label5.Location = New System.Drawing.Point(115, 135)
        Me.Label5.Text = StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHUAcgAgAHAAcgBvAHgAeQA=")
        Me.Label5.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADUA")
        Me.Label5.TabIndex = 5
        '
        'ProxyServerTextBox
        '
        Me.ProxyServerTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ProxyServerTextBox.Location = New System.Drawing.Point(246, 132)
        Me.ProxyServerTextBox.Size = New System.Drawing.Size(166, 20)
        Me.ProxyServerTextBox.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFMAZQByAHYAZQByAFQAZQB4AHQAQgBvAHgA")
        Me.ProxyServerTextBox.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label6.Location = New System.Drawing.Point(115, 159)
        Me.Label6.Text = StringDecoder.DecodeBase64Unicode("UABvAHIAdAA=")
        Me.Label6.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADYA")
        Me.Label6.TabIndex = 7
        '
        'ProxyPortTextBox
        '
        Me.ProxyPortTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ProxyPortTextBox.Location = New System.Drawing.Point(246, 156)
        Me.ProxyPortTextBox.Size = New System.Drawing.Size(166, 20)
        Me.ProxyPortTextBox.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAbwByAHQAVABlAHgAdABCAG8AeAA=")
        Me.ProxyPortTextBox.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label7.Location = New System.Drawing.Point(115, 183)
        Me.Label7.Text = StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByAA==")
        Me.Label7.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADcA")
        Me.Label7.TabIndex = 9
        '
        'ProxyUsernameTextBox
        '
        Me.ProxyUsernameTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ProxyUsernameTextBox.Location = New System.Drawing.Point(246, 180)
        Me.ProxyUsernameTextBox.Size = New System.Drawing.Size(166, 20)
        Me.ProxyUsernameTextBox.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAHIAbgBhAG0AZQBUAGUAeAB0AEIAbwB4AA==")
        Me.ProxyUsernameTextBox.TabIndex = 10
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label8.Location = New System.Drawing.Point(115, 207)
        Me.Label8.Text = StringDecoder.DecodeBase64Unicode("TQBvAHQAIABkAGUAIABwAGEAcwBzAGUA")
        Me.Label8.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADgA")
        Me.Label8.TabIndex = 11
        '
        'ProxyPasswordTextBox
        '
        Me.ProxyPasswordTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ProxyPasswordTextBox.Location = New System.Drawing.Point(246, 204)
        Me.ProxyPasswordTextBox.Size = New System.Drawing.Size(166, 20)
        Me.ProxyPasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.ProxyPasswordTextBox.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAYQBzAHMAdwBvAHIAZABUAGUAeAB0AEIAbwB4AA==")
        Me.ProxyPasswordTextBox.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label9.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label9.Location = New System.Drawing.Point(115, 231)
        Me.Label9.Text = StringDecoder.DecodeBase64Unicode("RABvAG0AYQBpAG4AZQA=")
        Me.Label9.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADkA")
        Me.Label9.TabIndex = 13
        '
        'ProxyDomainTextBox
        '
        Me.ProxyDomainTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ProxyDomainTextBox.Location = New System.Drawing.Point(246, 228)
        Me.ProxyDomainTextBox.Size = New System.Drawing.Size(166, 20)
        Me.ProxyDomainTextBox.Name = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AEQAbwBtAGEAaQBuAFQAZQB4AHQAQgBvAHgA")
        Me.ProxyDomainTextBox.TabIndex = 14
        '
        'CancButton
        '
        Me.CancButton.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.CancButton.Location = New System.Drawing.Point(12, 262)
        Me.CancButton.Size = New System.Drawing.Size(160, 22)
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.CancButton.Name = StringDecoder.DecodeBase64Unicode("QwBhAG4AYwBCAHUAdAB0AG8AbgA=")
        Me.CancButton.TabIndex = 15
        '
        'ModifyButton
        '
        Me.ModifyButton.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.ModifyButton.Location = New System.Drawing.Point(344, 262)
        Me.ModifyButton.Size = New System.Drawing.Size(160, 22)
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AdABpAG4AdQBlAHIAIAA+AD4A")
        Me.ModifyButton.Name = StringDecoder.DecodeBase64Unicode("TQBvAGQAaQBmAHkAQgB1AHQAdABvAG4A")
        Me.ModifyButton.TabIndex = 16
        '
        'ConnectionConfigurationForm
        '
        Me.AcceptButton = Me.ModifyButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(516, 296)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ProxyServerTextBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ProxyPortTextBox)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ProxyUsernameTextBox)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ProxyPasswordTextBox)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ProxyDomainTextBox)
        Me.Controls.Add(Me.UseIeParametersCheckBox)
        Me.Controls.Add(Me.ProxyNeededCheckBox)
        Me.Controls.Add(Me.CancButton)
        Me.Controls.Add(Me.ModifyButton)
        Me.Name = StringDecoder.DecodeBase64Unicode("QwBvAG4AbgBlAGMAdABpAG8AbgBDAG8AbgBmAGkAZwB1AHIAYQB0AGkAbwBuAEYAbwByAG0A")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgA=")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ProxyServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ProxyPortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ProxyUsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ProxyPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ProxyDomainTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UseIeParametersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyNeededCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CancButton As System.Windows.Forms.Button
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
End Class
End Namespace
