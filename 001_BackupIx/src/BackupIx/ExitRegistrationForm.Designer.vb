Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExitRegistrationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExitRegistrationForm))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Font = New System.Drawing.Font(StringDecoder.DecodeBase64Unicode("TQBpAGMAcgBvAHMAbwBmAHQAIABTAGEAbgBzACAAUwBlAHIAaQBmAA=="), 8.25!)
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(21, 39)
        Me.Label4.Name = StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADQA")
        Me.Label4.Size = New System.Drawing.Size(332, 122)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = resources.GetString(StringDecoder.DecodeBase64Unicode("TABhAGIAZQBsADQALgBUAGUAeAB0AA=="))
        '
        'ExitRegistrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(390, 273)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Icon = CType(resources.GetObject(StringDecoder.DecodeBase64Unicode("JAB0AGgAaQBzAC4ASQBjAG8AbgA=")), System.Drawing.Icon)
        Me.Name = StringDecoder.DecodeBase64Unicode("RQB4AGkAdABSAGUAZwBpAHMAdAByAGEAdABpAG8AbgBGAG8AcgBtAA==")
        Me.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AZgBpAHIAbQBhAHQAaQBvAG4AIABkACcAYQBiAGEAbgBkAG8AbgA=")
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
End Namespace
