Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RegisterUserForm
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
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RegisterUserForm))
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ModifyButton = New System.Windows.Forms.Button
        Me.password = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.username = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.CancButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(14, 163)
        Me.Label3.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADMA")
        Me.Label3.Size = New System.Drawing.Size(492, 34)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = StringDecoder.DecodeBase64Unicode("VQBuAGUAIABmAG8AaQBzACAAbABlACAAbgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAZQB0ACAAbABlACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIABzAGEAaQBzAGkAcwAsACAAdgBlAHUAaQBsAGwAZQB6ACAAYwBsAGkAcQB1AGUAcgAgAHMAdQByACAAYwBvAG4AdABpAG4AdQBlAHIALgAgAEwAZQAgAHMAeQBzAHQA6ABtAGUAIAB2AGEAIAB2AOkAcgBpAGYAaQBlAHIAIABzAHUAcgAgAGwAZQAgAHMAZQByAHYAZQB1AHIAIABxAHUAJwBpAGwAcwAgAHMAbwBuAHQAIABjAG8AcgByAGUAYwB0AHMALgAgAEEAdAB0AGUAbgB0AGkAbwBuACAAdgBvAHUAcwAgAGQAZQB2AGUAegAgAOoAdAByAGUAIABjAG8AbgBuAGUAYwB0AOkAIADgACAAaQBuAHQAZQByAG4AZQB0AC4A")
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(14, 58)
        Me.Label4.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADQA")
        Me.Label4.Size = New System.Drawing.Size(492, 15)
        Me.Label4.TabIndex = 53
        Me.Label4.Text = StringDecoder.DecodeBase64Unicode("VgBlAHUAaQBsAGwAZQB6ACAAcwBhAGkAcwBpAHIAIAB2AG8AdAByAGUAIABuAG8AbQAgAGQAJwB1AHQAaQBsAGkAcwBhAHQAZQB1AHIAIABlAHQAIABtAG8AdAAgAGQAZQAgAHAAYQBzAHMAZQAuAA==")
        '
        'ModifyButton
        '
        Me.ModifyButton.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ModifyButton.Location = New System.Drawing.Point(344, 221)
        Me.ModifyButton.Name = StringDecoder.DecodeBase64Unicode("TQBvAGQAaQBmAHkAQgB1AHQAdABvAG4A")
        Me.ModifyButton.Size = New System.Drawing.Size(160, 22)
        Me.ModifyButton.TabIndex = 4
        Me.ModifyButton.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AdABpAG4AdQBlAHIAIAA+AD4A")
        Me.ModifyButton.UseVisualStyleBackColor = True
        '
        'password
        '
        Me.password.BackColor = System.Drawing.Color.White
        Me.password.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.password.ForeColor = System.Drawing.Color.Black
        Me.password.Location = New System.Drawing.Point(246, 123)
        Me.password.Name = StringDecoder.DecodeBase64Unicode("cABhAHMAcwB3AG8AcgBkAA==")
        Me.password.Size = New System.Drawing.Size(166, 20)
        Me.password.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label2.Location = New System.Drawing.Point(115, 123)
        Me.Label2.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADIA")
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 49
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("TQBvAHQAIABkAGUAIABwAGEAcwBzAGUA")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(168, 9)
        Me.Label1.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADEA")
        Me.Label1.Size = New System.Drawing.Size(174, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("RQBuAHIAZQBnAGkAcwB0AHIAZQBtAGUAbgB0ACAAZABlACAAbAAnAHUAdABpAGwAaQBzAGEAdABlAHUAcgA=")
        '
        'username
        '
        Me.username.BackColor = System.Drawing.Color.White
        Me.username.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.username.ForeColor = System.Drawing.Color.Black
        Me.username.Location = New System.Drawing.Point(246, 104)
        Me.username.Name = StringDecoder.DecodeBase64Unicode("dQBzAGUAcgBuAGEAbQBlAA==")
        Me.username.Size = New System.Drawing.Size(166, 20)
        Me.username.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label17.Location = New System.Drawing.Point(115, 104)
        Me.Label17.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADEANwA=")
        Me.Label17.Size = New System.Drawing.Size(101, 13)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByAA==")
        '
        'CancButton
        '
        Me.CancButton.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.CancButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CancButton.Location = New System.Drawing.Point(12, 221)
        Me.CancButton.Name = StringDecoder.DecodeBase64Unicode("QwBhAG4AYwBCAHUAdAB0AG8AbgA=")
        Me.CancButton.Size = New System.Drawing.Size(160, 22)
        Me.CancButton.TabIndex = 57
        Me.CancButton.Text = StringDecoder.DecodeBase64Unicode("QQBuAG4AdQBsAGUAcgA=")
        Me.CancButton.UseVisualStyleBackColor = True
        '
        'RegisterUserForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(516, 255)
        Me.ControlBox = False
        Me.Controls.Add(Me.CancButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.password)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.username)
        Me.Controls.Add(Me.Label17)
        Me.Icon = CType(resources.GetObject(StringDecoder.DecodeBase64Unicode("JAB0AGgAaQBzAC4ASQBjAG8AbgA=")), System.Drawing.Icon)
        Me.Name = StringDecoder.DecodeBase64Unicode("UgBlAGcAaQBzAHQAZQByAFUAcwBlAHIARgBvAHIAbQA=")
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgA=")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ModifyButton As System.Windows.Forms.Button
    Friend WithEvents password As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents username As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents CancButton As System.Windows.Forms.Button
End Class
End Namespace
