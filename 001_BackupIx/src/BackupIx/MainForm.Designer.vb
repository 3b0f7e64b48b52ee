Namespace BackupIx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents StatusTab As System.Windows.Forms.TabPage
    Friend WithEvents LogTab As System.Windows.Forms.TabPage
    Friend WithEvents FolderBrowserDiaLog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ConnectionTab As System.Windows.Forms.TabPage
    Friend WithEvents DataGridViewLog As System.Windows.Forms.DataGridView
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents UserNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyUsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyDomainTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProxyNeededCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProxyPortTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents ConnectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TestConnectionButton As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents LastBackupStartTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SchedulerTab As System.Windows.Forms.TabPage
    Friend WithEvents SchedulerGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents NextBackupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LastBackupResultTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents BackupButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExitToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents MainStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents OldBackupDelayTextBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents ServerTotalFileVolumeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ServerQuotaTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ServerExpirationDateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents MainFormToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents LastBackupDurationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ShutdownCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChangePasswordButton As System.Windows.Forms.Button
    Friend WithEvents SaveFileDiaLog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDiaLog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LastBackupFilesSentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents RestoreButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LastBackupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NextBackupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UseIeParametersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CurrentBackupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents LastBackupEndTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LastBackupBytesSentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents CurrentBackupFilesSentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CurrentBackupStartTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CurrentBackupOffGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents DirectoryListTab As System.Windows.Forms.TabPage
    Friend WithEvents DirectoryListDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents GlobalStatusTab As System.Windows.Forms.TabPage
    Friend WithEvents LastBackupGlobalStatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DeleteDirectoryButton As System.Windows.Forms.Button
    Friend WithEvents DirectoryName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IncludeSubDirectories As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Versions As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Encryption As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NewDirectoryButton As System.Windows.Forms.Button
    Friend WithEvents ExclusionListTab As System.Windows.Forms.TabPage
    Friend WithEvents ExclusionListDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ExclusionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExclusionDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AddExclusionButton As System.Windows.Forms.Button
    Friend WithEvents DeleteExclusionButton As System.Windows.Forms.Button
    Friend WithEvents LogDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents Line As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DebugModeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents DirectoryListGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ExclusionListGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NotificationTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChangeUsernameButton As System.Windows.Forms.Button
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents CurrentBackupBytesSentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents AutomaticBackupCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents PassphraseGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GetPassphraseButton As System.Windows.Forms.Button
    Friend WithEvents PassphraseStatusTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CurrentBackupFilesScannedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents LastBackupFilesSannedTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
