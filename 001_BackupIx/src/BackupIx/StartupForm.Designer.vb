Imports StringHelpers

Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartupForm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.backupixNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.TrayContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotificationTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TrayContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'backupixNotifyIcon
        '
        Me.backupixNotifyIcon.ContextMenuStrip = Me.TrayContextMenuStrip
        Me.backupixNotifyIcon.Text = StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4AA==")
        Me.backupixNotifyIcon.Visible = True
        '
        'TrayContextMenuStrip
        '
        Me.TrayContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.TrayContextMenuStrip.Name = StringDecoder.DecodeBase64Unicode("VAByAGEAeQBDAG8AbgB0AGUAeAB0AE0AZQBuAHUAUwB0AHIAaQBwAA==")
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = StringDecoder.DecodeBase64Unicode("TwBwAGUAbgBUAG8AbwBsAFMAdAByAGkAcABNAGUAbgB1AEkAdABlAG0A")
        Me.OpenToolStripMenuItem.Text = StringDecoder.DecodeBase64Unicode("TwB1AHYAcgBpAHIAIABCAGEAYwBrAHUAcABJAHgA")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = StringDecoder.DecodeBase64Unicode("RQB4AGkAdABUAG8AbwBsAFMAdAByAGkAcABNAGUAbgB1AEkAdABlAG0A")
        Me.ExitToolStripMenuItem.Text = StringDecoder.DecodeBase64Unicode("UQB1AGkAdAB0AGUAcgA=")
        '
        'NotificationTimer
        '
        Me.NotificationTimer.Interval = 60000
        '
        'StartupForm
        '
        Me.ClientSize = New System.Drawing.Size(120, 40)
        Me.Name = StringDecoder.DecodeBase64Unicode("UwB0AGEAcgB0AHUAcABGAG8AcgBtAA==")
        Me.ShowInTaskbar = False
        Me.Text = StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4AA==")
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.TrayContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents backupixNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents TrayContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NotificationTimer As System.Windows.Forms.Timer
End Class
End Namespace
