Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PassPhraseForm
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
        Me.Label17 = New System.Windows.Forms.Label
        Me.PassPhraseTextBox = New System.Windows.Forms.TextBox
        Me.NewPcTextBox = New System.Windows.Forms.TextBox
        Me.OK_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(14, 9)
        Me.Label1.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADEA")
        Me.Label1.TabIndex = 0
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("QwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUA")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.Label4.Location = New System.Drawing.Point(14, 32)
        Me.Label4.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADQA")
        Me.Label4.Size = New System.Drawing.Size(488, 60)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = StringDecoder.DecodeBase64Unicode("VgBvAHMAIABmAGkAYwBoAGkAZQByAHMAIABzAG8AbgB0ACAAYwByAHkAcAB0AOkAcwAgAGEAdgBlAGMAIABjAGUAdAB0AGUAIABjAGwA6QAgAGEAdgBhAG4AdAAgAGQAJwDqAHQAcgBlACAAZQBuAHYAbwB5AOkAcwAgAGEAdQAgAHMAZQByAHYAZQB1AHIALgAgAFAAbwB1AHIAIAB1AG4AIABuAG8AdQB2AGUAbAAgAG8AcgBkAGkAbgBhAHQAZQB1AHIALAAgAGMAaABvAGkAcwBpAHMAcwBlAHoALQBsAGEAIABlAHQAIABjAG8AbgBzAGUAcgB2AGUAegAtAGwAYQAgADoAIABzAGEAbgBzACAAZQBsAGwAZQAgAHYAbwBzACAAZgBpAGMAaABpAGUAcgBzACAAbgBlACAAcABvAHUAcgByAG8AbgB0ACAAcABhAHMAIADqAHQAcgBlACAAcgBlAHMAdABhAHUAcgDpAHMALgAgAFAAbwB1AHIAIAB1AG4AIABvAHIAZABpAG4AYQB0AGUAdQByACAAZADpAGoA4AAgAGUAbgByAGUAZwBpAHMAdAByAOkALAAgAHMAYQBpAHMAaQBzAHMAZQB6ACAAbABhACAAYwBsAOkAIABjAGgAbwBpAHMAaQBlACAAbABvAHIAcwAgAGQAZQAgAHMAbwBuACAAZQBuAHIAZQBnAGkAcwB0AHIAZQBtAGUAbgB0AC4A")
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label17.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label17.Location = New System.Drawing.Point(14, 117)
        Me.Label17.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADEANwA=")
        Me.Label17.TabIndex = 2
        Me.Label17.Text = StringDecoder.DecodeBase64Unicode("QwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUA")
        '
        'PassPhraseTextBox
        '
        Me.PassPhraseTextBox.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.PassPhraseTextBox.Location = New System.Drawing.Point(130, 114)
        Me.PassPhraseTextBox.Name = StringDecoder.DecodeBase64Unicode("UABhAHMAcwBQAGgAcgBhAHMAZQBUAGUAeAB0AEIAbwB4AA==")
        Me.PassPhraseTextBox.Size = New System.Drawing.Size(372, 20)
        Me.PassPhraseTextBox.TabIndex = 3
        '
        'NewPcTextBox
        '
        Me.NewPcTextBox.Location = New System.Drawing.Point(14, 150)
        Me.NewPcTextBox.Name = StringDecoder.DecodeBase64Unicode("TgBlAHcAUABjAFQAZQB4AHQAQgBvAHgA")
        Me.NewPcTextBox.TabIndex = 4
        Me.NewPcTextBox.Visible = False
        '
        'OK_Button
        '
        Me.OK_Button.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.OK_Button.Location = New System.Drawing.Point(344, 181)
        Me.OK_Button.Name = StringDecoder.DecodeBase64Unicode("TwBLAF8AQgB1AHQAdABvAG4A")
        Me.OK_Button.Size = New System.Drawing.Size(160, 22)
        Me.OK_Button.TabIndex = 5
        Me.OK_Button.Text = StringDecoder.DecodeBase64Unicode("VABlAHIAbQBpAG4AZQByAA==")
        '
        'PassPhraseForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(516, 215)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.PassPhraseTextBox)
        Me.Controls.Add(Me.NewPcTextBox)
        Me.Controls.Add(Me.OK_Button)
        Me.Name = StringDecoder.DecodeBase64Unicode("UABhAHMAcwBQAGgAcgBhAHMAZQBGAG8AcgBtAA==")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgA=")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PassPhraseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents NewPcTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
End Class
End Namespace
