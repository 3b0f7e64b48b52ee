Imports StringHelpers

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.BackupButton = New System.Windows.Forms.ToolStripButton()
        Me.RestoreButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CloseToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MainStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MainFormToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MainTabs = New System.Windows.Forms.TabControl()
        Me.GlobalStatusTab = New System.Windows.Forms.TabPage()
        Me.StatusTab = New System.Windows.Forms.TabPage()
        Me.ConnectionTab = New System.Windows.Forms.TabPage()
        Me.SchedulerTab = New System.Windows.Forms.TabPage()
        Me.DirectoryListTab = New System.Windows.Forms.TabPage()
        Me.ExclusionListTab = New System.Windows.Forms.TabPage()
        Me.LogTab = New System.Windows.Forms.TabPage()
        Me.StatusGroupBox = New System.Windows.Forms.GroupBox()
        Me.LastBackupGlobalStatusTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.NotificationTextBox = New System.Windows.Forms.TextBox()
        Me.LastBackupGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LastBackupStartTextBox = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.LastBackupEndTextBox = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.LastBackupDurationTextBox = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.LastBackupFilesSannedTextBox = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.LastBackupFilesSentTextBox = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.LastBackupBytesSentTextBox = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.LastBackupResultTextBox = New System.Windows.Forms.TextBox()
        Me.CurrentBackupGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.CurrentBackupStartTextBox = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.CurrentBackupFilesScannedTextBox = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.CurrentBackupFilesSentTextBox = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.CurrentBackupBytesSentTextBox = New System.Windows.Forms.TextBox()
        Me.CurrentBackupOffGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.NextBackupGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.NextBackupTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ServerTotalFileVolumeTextBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ServerQuotaTextBox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ServerExpirationDateTextBox = New System.Windows.Forms.TextBox()
        Me.ConnectionGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.UserNameTextBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.ChangeUsernameButton = New System.Windows.Forms.Button()
        Me.ChangePasswordButton = New System.Windows.Forms.Button()
        Me.TestConnectionButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UseIeParametersCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProxyNeededCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ProxyServerTextBox = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ProxyPortTextBox = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ProxyUsernameTextBox = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ProxyPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ProxyDomainTextBox = New System.Windows.Forms.TextBox()
        Me.SchedulerGroupBox = New System.Windows.Forms.GroupBox()
        Me.AutomaticBackupCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StartTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.ShutdownCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OldBackupDelayTextBox = New System.Windows.Forms.NumericUpDown()
        Me.PassphraseGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PassphraseStatusTextBox = New System.Windows.Forms.TextBox()
        Me.GetPassphraseButton = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DebugModeCheckBox = New System.Windows.Forms.CheckBox()
        Me.DirectoryListGroupBox = New System.Windows.Forms.GroupBox()
        Me.DirectoryListDataGridView = New System.Windows.Forms.DataGridView()
        Me.DirectoryName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IncludeSubDirectories = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Versions = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Encryption = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NewDirectoryButton = New System.Windows.Forms.Button()
        Me.DeleteDirectoryButton = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ExclusionListGroupBox = New System.Windows.Forms.GroupBox()
        Me.ExclusionListDataGridView = New System.Windows.Forms.DataGridView()
        Me.ExclusionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ExclusionDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AddExclusionButton = New System.Windows.Forms.Button()
        Me.DeleteExclusionButton = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LogDataGridView = New System.Windows.Forms.DataGridView()
        Me.Line = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DirectoryListDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ExclusionListDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OldBackupDelayTextBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupButton, Me.RestoreButton, Me.ToolStripSeparator1, Me.CloseToolStripButton, Me.ToolStripSeparator2, Me.ExitToolStripButton})
        Me.BackupButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BackupButton.Text = StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQAZQByAA==")
        Me.RestoreButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.RestoreButton.Text = StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBlAHIA")
        Me.CloseToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CloseToolStripButton.Text = StringDecoder.DecodeBase64Unicode("RgBlAHIAbQBlAHIA")
        Me.ExitToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ExitToolStripButton.Text = StringDecoder.DecodeBase64Unicode("UQB1AGkAdAB0AGUAcgA=")
        Me.MainStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MainFormToolStripStatusLabel})
        Me.MainTabs.Controls.AddRange(New System.Windows.Forms.Control() {Me.GlobalStatusTab, Me.StatusTab, Me.ConnectionTab, Me.SchedulerTab, Me.DirectoryListTab, Me.ExclusionListTab, Me.LogTab})
        Me.MainTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabs.SelectedIndex = 0
        Me.GlobalStatusTab.Controls.Add(Me.StatusGroupBox)
        Me.GlobalStatusTab.Controls.Add(Me.GroupBox3)
        Me.GlobalStatusTab.Location = New System.Drawing.Point(4, 22)
        Me.GlobalStatusTab.Name = StringDecoder.DecodeBase64Unicode("RwBsAG8AYgBhAGwAUwB0AGEAdAB1AHMAVABhAGIA")
        Me.GlobalStatusTab.Size = New System.Drawing.Size(752, 446)
        Me.GlobalStatusTab.Text = StringDecoder.DecodeBase64Unicode("RQB0AGEAdAAgAGcA6QBuAOkAcgBhAGwA")
        Me.StatusTab.Controls.Add(Me.LastBackupGroupBox)
        Me.StatusTab.Controls.Add(Me.CurrentBackupGroupBox)
        Me.StatusTab.Controls.Add(Me.CurrentBackupOffGroupBox)
        Me.StatusTab.Controls.Add(Me.NextBackupGroupBox)
        Me.StatusTab.Controls.Add(Me.GroupBox1)
        Me.StatusTab.Location = New System.Drawing.Point(4, 22)
        Me.StatusTab.Name = StringDecoder.DecodeBase64Unicode("UwB0AGEAdAB1AHMAVABhAGIA")
        Me.StatusTab.Size = New System.Drawing.Size(752, 446)
        Me.StatusTab.Text = StringDecoder.DecodeBase64Unicode("RADpAHQAYQBpAGwAIABkAGUAcwAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAcwA=")
        Me.ConnectionTab.Controls.Add(Me.ConnectionGroupBox)
        Me.ConnectionTab.Controls.Add(Me.GroupBox2)
        Me.ConnectionTab.Location = New System.Drawing.Point(4, 22)
        Me.ConnectionTab.Name = StringDecoder.DecodeBase64Unicode("QwBvAG4AbgBlAGMAdABpAG8AbgBUAGEAYgA=")
        Me.ConnectionTab.Size = New System.Drawing.Size(752, 446)
        Me.ConnectionTab.Text = StringDecoder.DecodeBase64Unicode("QwBvAG4AbgBlAHgAaQBvAG4A")
        Me.SchedulerTab.Controls.Add(Me.SchedulerGroupBox)
        Me.SchedulerTab.Controls.Add(Me.PassphraseGroupBox)
        Me.SchedulerTab.Controls.Add(Me.GroupBox4)
        Me.SchedulerTab.Location = New System.Drawing.Point(4, 22)
        Me.SchedulerTab.Name = StringDecoder.DecodeBase64Unicode("UwBjAGgAZQBkAHUAbABlAHIAVABhAGIA")
        Me.SchedulerTab.Size = New System.Drawing.Size(752, 446)
        Me.SchedulerTab.Text = StringDecoder.DecodeBase64Unicode("UABsAGEAbgBpAGYAaQBjAGEAdABpAG8AbgA=")
        Me.DirectoryListTab.Controls.Add(Me.DirectoryListGroupBox)
        Me.DirectoryListTab.Location = New System.Drawing.Point(4, 22)
        Me.DirectoryListTab.Name = StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATABpAHMAdABUAGEAYgA=")
        Me.DirectoryListTab.Size = New System.Drawing.Size(752, 446)
        Me.DirectoryListTab.Text = StringDecoder.DecodeBase64Unicode("UgDpAHAAZQByAHQAbwBpAHIAZQBzAA==")
        Me.ExclusionListTab.Controls.Add(Me.ExclusionListGroupBox)
        Me.ExclusionListTab.Location = New System.Drawing.Point(4, 22)
        Me.ExclusionListTab.Name = StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATABpAHMAdABUAGEAYgA=")
        Me.ExclusionListTab.Size = New System.Drawing.Size(752, 446)
        Me.ExclusionListTab.Text = StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4AcwA=")
        Me.LogTab.Controls.Add(Me.LogDataGridView)
        Me.LogTab.Location = New System.Drawing.Point(4, 22)
        Me.LogTab.Name = StringDecoder.DecodeBase64Unicode("TABvAGcAVABhAGIA")
        Me.LogTab.Size = New System.Drawing.Size(752, 446)
        Me.LogTab.Text = StringDecoder.DecodeBase64Unicode("SgBvAHUAcgBuAGEAbAA=")
        Me.StatusGroupBox.Controls.Add(Me.LastBackupGlobalStatusTextBox)
        Me.StatusGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.StatusGroupBox.Size = New System.Drawing.Size(600, 55)
        Me.StatusGroupBox.Text = StringDecoder.DecodeBase64Unicode("RQB0AGEAdAA=")
        Me.LastBackupGlobalStatusTextBox.Location = New System.Drawing.Point(10, 22)
        Me.LastBackupGlobalStatusTextBox.ReadOnly = True
        Me.LastBackupGlobalStatusTextBox.Size = New System.Drawing.Size(580, 20)
        Me.GroupBox3.Controls.Add(Me.NotificationTextBox)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 66)
        Me.GroupBox3.Size = New System.Drawing.Size(600, 140)
        Me.GroupBox3.Text = StringDecoder.DecodeBase64Unicode("TgBvAHQAaQBmAGkAYwBhAHQAaQBvAG4AcwA=")
        Me.NotificationTextBox.Location = New System.Drawing.Point(10, 20)
        Me.NotificationTextBox.ReadOnly = True
        Me.NotificationTextBox.Multiline = True
        Me.NotificationTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotificationTextBox.Size = New System.Drawing.Size(580, 20)
        Me.NotificationTextBox.Size = New System.Drawing.Size(580, 110)
        Me.LastBackupGroupBox.Controls.Add(Me.Label29)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupStartTextBox)
        Me.LastBackupGroupBox.Controls.Add(Me.Label30)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupEndTextBox)
        Me.LastBackupGroupBox.Controls.Add(Me.Label31)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupDurationTextBox)
        Me.LastBackupGroupBox.Controls.Add(Me.Label32)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupFilesSannedTextBox)
        Me.LastBackupGroupBox.Controls.Add(Me.Label33)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupFilesSentTextBox)
        Me.LastBackupGroupBox.Controls.Add(Me.Label34)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupBytesSentTextBox)
        Me.LastBackupGroupBox.Controls.Add(Me.Label35)
        Me.LastBackupGroupBox.Controls.Add(Me.LastBackupResultTextBox)
        Me.LastBackupGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.LastBackupGroupBox.Size = New System.Drawing.Size(360, 210)
        Me.LastBackupGroupBox.Text = StringDecoder.DecodeBase64Unicode("RABlAHIAbgBpAOgAcgBlACAAcwBhAHUAdgBlAGcAYQByAGQAZQA=")
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 25)
        Me.Label29.Text = StringDecoder.DecodeBase64Unicode("RADpAGIAdQB0ACAAOgA=")
        Me.LastBackupStartTextBox.Location = New System.Drawing.Point(150, 22)
        Me.LastBackupStartTextBox.ReadOnly = True
        Me.LastBackupStartTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(10, 51)
        Me.Label30.Text = StringDecoder.DecodeBase64Unicode("RgBpAG4AIAA6AA==")
        Me.LastBackupEndTextBox.Location = New System.Drawing.Point(150, 48)
        Me.LastBackupEndTextBox.ReadOnly = True
        Me.LastBackupEndTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(10, 77)
        Me.Label31.Text = StringDecoder.DecodeBase64Unicode("RAB1AHIA6QBlACAAOgA=")
        Me.LastBackupDurationTextBox.Location = New System.Drawing.Point(150, 74)
        Me.LastBackupDurationTextBox.ReadOnly = True
        Me.LastBackupDurationTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(10, 103)
        Me.Label32.Text = StringDecoder.DecodeBase64Unicode("RgBpAGMAaABpAGUAcgBzACAAYQBuAGEAbAB5AHMA6QBzACAAOgA=")
        Me.LastBackupFilesSannedTextBox.Location = New System.Drawing.Point(150, 100)
        Me.LastBackupFilesSannedTextBox.ReadOnly = True
        Me.LastBackupFilesSannedTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(10, 129)
        Me.Label33.Text = StringDecoder.DecodeBase64Unicode("RgBpAGMAaABpAGUAcgBzACAAZQBuAHYAbwB5AOkAcwAgADoA")
        Me.LastBackupFilesSentTextBox.Location = New System.Drawing.Point(150, 126)
        Me.LastBackupFilesSentTextBox.ReadOnly = True
        Me.LastBackupFilesSentTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(10, 155)
        Me.Label34.Text = StringDecoder.DecodeBase64Unicode("VgBvAGwAdQBtAGUAIABlAG4AdgBvAHkA6QAgADoA")
        Me.LastBackupBytesSentTextBox.Location = New System.Drawing.Point(150, 152)
        Me.LastBackupBytesSentTextBox.ReadOnly = True
        Me.LastBackupBytesSentTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 181)
        Me.Label35.Text = StringDecoder.DecodeBase64Unicode("UgDpAHMAdQBsAHQAYQB0ACAAOgA=")
        Me.LastBackupResultTextBox.Location = New System.Drawing.Point(150, 178)
        Me.LastBackupResultTextBox.ReadOnly = True
        Me.LastBackupResultTextBox.Size = New System.Drawing.Size(195, 20)
        Me.CurrentBackupGroupBox.Controls.Add(Me.Label36)
        Me.CurrentBackupGroupBox.Controls.Add(Me.CurrentBackupStartTextBox)
        Me.CurrentBackupGroupBox.Controls.Add(Me.Label37)
        Me.CurrentBackupGroupBox.Controls.Add(Me.CurrentBackupFilesScannedTextBox)
        Me.CurrentBackupGroupBox.Controls.Add(Me.Label38)
        Me.CurrentBackupGroupBox.Controls.Add(Me.CurrentBackupFilesSentTextBox)
        Me.CurrentBackupGroupBox.Controls.Add(Me.Label39)
        Me.CurrentBackupGroupBox.Controls.Add(Me.CurrentBackupBytesSentTextBox)
        Me.CurrentBackupGroupBox.Location = New System.Drawing.Point(376, 6)
        Me.CurrentBackupGroupBox.Size = New System.Drawing.Size(360, 130)
        Me.CurrentBackupGroupBox.Text = StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQAZQAgAGUAbgAgAGMAbwB1AHIAcwA=")
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 25)
        Me.Label36.Text = StringDecoder.DecodeBase64Unicode("RADpAGIAdQB0ACAAOgA=")
        Me.CurrentBackupStartTextBox.Location = New System.Drawing.Point(150, 22)
        Me.CurrentBackupStartTextBox.ReadOnly = True
        Me.CurrentBackupStartTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 51)
        Me.Label37.Text = StringDecoder.DecodeBase64Unicode("RgBpAGMAaABpAGUAcgBzACAAYQBuAGEAbAB5AHMA6QBzACAAOgA=")
        Me.CurrentBackupFilesScannedTextBox.Location = New System.Drawing.Point(150, 48)
        Me.CurrentBackupFilesScannedTextBox.ReadOnly = True
        Me.CurrentBackupFilesScannedTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(10, 77)
        Me.Label38.Text = StringDecoder.DecodeBase64Unicode("RgBpAGMAaABpAGUAcgBzACAAZQBuAHYAbwB5AOkAcwAgADoA")
        Me.CurrentBackupFilesSentTextBox.Location = New System.Drawing.Point(150, 74)
        Me.CurrentBackupFilesSentTextBox.ReadOnly = True
        Me.CurrentBackupFilesSentTextBox.Size = New System.Drawing.Size(195, 20)
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(10, 103)
        Me.Label39.Text = StringDecoder.DecodeBase64Unicode("VgBvAGwAdQBtAGUAIABlAG4AdgBvAHkA6QAgADoA")
        Me.CurrentBackupBytesSentTextBox.Location = New System.Drawing.Point(150, 100)
        Me.CurrentBackupBytesSentTextBox.ReadOnly = True
        Me.CurrentBackupBytesSentTextBox.Size = New System.Drawing.Size(195, 20)
        Me.CurrentBackupOffGroupBox.Controls.Add(Me.Label40)
        Me.CurrentBackupOffGroupBox.Location = New System.Drawing.Point(376, 6)
        Me.CurrentBackupOffGroupBox.Size = New System.Drawing.Size(360, 130)
        Me.CurrentBackupOffGroupBox.Text = StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQAZQAgAGUAbgAgAGMAbwB1AHIAcwA=")
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(10, 25)
        Me.Label40.Text = StringDecoder.DecodeBase64Unicode("QQB1AGMAdQBuAGUAIABzAGEAdQB2AGUAZwBhAHIAZABlACAAZQBuACAAYwBvAHUAcgBzAC4A")
        Me.NextBackupGroupBox.Controls.Add(Me.Label41)
        Me.NextBackupGroupBox.Controls.Add(Me.NextBackupTextBox)
        Me.NextBackupGroupBox.Location = New System.Drawing.Point(376, 142)
        Me.NextBackupGroupBox.Size = New System.Drawing.Size(360, 74)
        Me.NextBackupGroupBox.Text = StringDecoder.DecodeBase64Unicode("UAByAG8AYwBoAGEAaQBuAGUAIABzAGEAdQB2AGUAZwBhAHIAZABlAA==")
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(10, 25)
        Me.Label41.Text = StringDecoder.DecodeBase64Unicode("UAByAOkAdgB1AGUAIABsAGUAIAA6AA==")
        Me.NextBackupTextBox.Location = New System.Drawing.Point(90, 22)
        Me.NextBackupTextBox.ReadOnly = True
        Me.NextBackupTextBox.Size = New System.Drawing.Size(260, 20)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ServerTotalFileVolumeTextBox)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.ServerQuotaTextBox)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ServerExpirationDateTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 222)
        Me.GroupBox1.Size = New System.Drawing.Size(730, 75)
        Me.GroupBox1.Text = StringDecoder.DecodeBase64Unicode("RQBzAHAAYQBjAGUAIABzAHUAcgAgAGwAZQAgAHMAZQByAHYAZQB1AHIA")
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 25)
        Me.Label7.Text = StringDecoder.DecodeBase64Unicode("VgBvAGwAdQBtAGUAIABzAGEAdQB2AGUAZwBhAHIAZADpACAAOgA=")
        Me.ServerTotalFileVolumeTextBox.Location = New System.Drawing.Point(180, 22)
        Me.ServerTotalFileVolumeTextBox.ReadOnly = True
        Me.ServerTotalFileVolumeTextBox.Size = New System.Drawing.Size(150, 20)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(380, 25)
        Me.Label8.Text = StringDecoder.DecodeBase64Unicode("UQB1AG8AdABhACAAOgA=")
        Me.ServerQuotaTextBox.Location = New System.Drawing.Point(520, 22)
        Me.ServerQuotaTextBox.ReadOnly = True
        Me.ServerQuotaTextBox.Size = New System.Drawing.Size(150, 20)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 51)
        Me.Label9.Text = StringDecoder.DecodeBase64Unicode("RgBpAG4AIABkAGUAIABsACcAYQBiAG8AbgBuAGUAbQBlAG4AdAAgADoA")
        Me.ServerExpirationDateTextBox.Location = New System.Drawing.Point(180, 48)
        Me.ServerExpirationDateTextBox.ReadOnly = True
        Me.ServerExpirationDateTextBox.Size = New System.Drawing.Size(150, 20)
        Me.ConnectionGroupBox.Controls.Add(Me.Label16)
        Me.ConnectionGroupBox.Controls.Add(Me.UserNameTextBox)
        Me.ConnectionGroupBox.Controls.Add(Me.Label17)
        Me.ConnectionGroupBox.Controls.Add(Me.PasswordTextBox)
        Me.ConnectionGroupBox.Controls.Add(Me.ChangeUsernameButton)
        Me.ConnectionGroupBox.Controls.Add(Me.ChangePasswordButton)
        Me.ConnectionGroupBox.Controls.Add(Me.TestConnectionButton)
        Me.ConnectionGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.ConnectionGroupBox.Size = New System.Drawing.Size(730, 110)
        Me.ConnectionGroupBox.Text = StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB0AGUA")
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 25)
        Me.Label16.Text = StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAOgA=")
        Me.UserNameTextBox.Location = New System.Drawing.Point(150, 22)
        Me.UserNameTextBox.ReadOnly = True
        Me.UserNameTextBox.Size = New System.Drawing.Size(200, 20)
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 53)
        Me.Label17.Text = StringDecoder.DecodeBase64Unicode("TQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIAA6AA==")
        Me.PasswordTextBox.Location = New System.Drawing.Point(150, 50)
        Me.PasswordTextBox.ReadOnly = True
        Me.PasswordTextBox.Size = New System.Drawing.Size(200, 20)
        Me.ChangeUsernameButton.Location = New System.Drawing.Point(370, 20)
        Me.ChangeUsernameButton.Size = New System.Drawing.Size(220, 23)
        Me.ChangeUsernameButton.Text = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAcgAgAGQAJwB1AHQAaQBsAGkAcwBhAHQAZQB1AHIALgAuAC4A")
        Me.ChangePasswordButton.Location = New System.Drawing.Point(370, 48)
        Me.ChangePasswordButton.Size = New System.Drawing.Size(220, 23)
        Me.ChangePasswordButton.Text = StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAcgAgAGwAZQAgAG0AbwB0ACAAZABlACAAcABhAHMAcwBlAC4ALgAuAA==")
        Me.TestConnectionButton.Location = New System.Drawing.Point(370, 76)
        Me.TestConnectionButton.Size = New System.Drawing.Size(220, 23)
        Me.TestConnectionButton.Text = StringDecoder.DecodeBase64Unicode("VABlAHMAdABlAHIAIABsAGEAIABjAG8AbgBuAGUAeABpAG8AbgA=")
        Me.GroupBox2.Controls.Add(Me.UseIeParametersCheckBox)
        Me.GroupBox2.Controls.Add(Me.ProxyNeededCheckBox)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.ProxyServerTextBox)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.ProxyPortTextBox)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.ProxyUsernameTextBox)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.ProxyPasswordTextBox)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.ProxyDomainTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 122)
        Me.GroupBox2.Size = New System.Drawing.Size(730, 190)
        Me.GroupBox2.Text = StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AA==")
        Me.UseIeParametersCheckBox.AutoSize = True
        Me.UseIeParametersCheckBox.Location = New System.Drawing.Point(10, 20)
        Me.UseIeParametersCheckBox.Text = StringDecoder.DecodeBase64Unicode("VQB0AGkAbABpAHMAZQByACAAbABlAHMAIABwAGEAcgBhAG0A6AB0AHIAZQBzACAAZAAnAEkAbgB0AGUAcgBuAGUAdAAgAEUAeABwAGwAbwByAGUAcgA=")
        Me.ProxyNeededCheckBox.AutoSize = True
        Me.ProxyNeededCheckBox.Location = New System.Drawing.Point(10, 44)
        Me.ProxyNeededCheckBox.Text = StringDecoder.DecodeBase64Unicode("UABhAHMAcwBlAHIAIABwAGEAcgAgAHUAbgAgAHMAZQByAHYAZQB1AHIAIABwAHIAbwB4AHkA")
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 75)
        Me.Label19.Text = StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHUAcgAgADoA")
        Me.ProxyServerTextBox.Location = New System.Drawing.Point(150, 72)
        Me.ProxyServerTextBox.Size = New System.Drawing.Size(250, 20)
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(420, 75)
        Me.Label20.Text = StringDecoder.DecodeBase64Unicode("UABvAHIAdAAgADoA")
        Me.ProxyPortTextBox.Location = New System.Drawing.Point(480, 72)
        Me.ProxyPortTextBox.Size = New System.Drawing.Size(80, 20)
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 103)
        Me.Label21.Text = StringDecoder.DecodeBase64Unicode("VQB0AGkAbABpAHMAYQB0AGUAdQByACAAOgA=")
        Me.ProxyUsernameTextBox.Location = New System.Drawing.Point(150, 100)
        Me.ProxyUsernameTextBox.Size = New System.Drawing.Size(250, 20)
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 131)
        Me.Label22.Text = StringDecoder.DecodeBase64Unicode("TQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIAA6AA==")
        Me.ProxyPasswordTextBox.Location = New System.Drawing.Point(150, 128)
        Me.ProxyPasswordTextBox.UseSystemPasswordChar = True
        Me.ProxyPasswordTextBox.Size = New System.Drawing.Size(250, 20)
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 159)
        Me.Label23.Text = StringDecoder.DecodeBase64Unicode("RABvAG0AYQBpAG4AZQAgADoA")
        Me.ProxyDomainTextBox.Location = New System.Drawing.Point(150, 156)
        Me.ProxyDomainTextBox.Size = New System.Drawing.Size(250, 20)
        Me.SchedulerGroupBox.Controls.Add(Me.AutomaticBackupCheckBox)
        Me.SchedulerGroupBox.Controls.Add(Me.Label1)
        Me.SchedulerGroupBox.Controls.Add(Me.StartTimePicker)
        Me.SchedulerGroupBox.Controls.Add(Me.ShutdownCheckBox)
        Me.SchedulerGroupBox.Controls.Add(Me.Label2)
        Me.SchedulerGroupBox.Controls.Add(Me.OldBackupDelayTextBox)
        Me.SchedulerGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.SchedulerGroupBox.Size = New System.Drawing.Size(730, 130)
        Me.SchedulerGroupBox.Text = StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQAZQAgAGEAdQB0AG8AbQBhAHQAaQBxAHUAZQA=")
        Me.AutomaticBackupCheckBox.AutoSize = True
        Me.AutomaticBackupCheckBox.Location = New System.Drawing.Point(10, 20)
        Me.AutomaticBackupCheckBox.Text = StringDecoder.DecodeBase64Unicode("TABhAG4AYwBlAHIAIAB1AG4AZQAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAIABhAHUAdABvAG0AYQB0AGkAcQB1AGUAIABjAGgAYQBxAHUAZQAgAGoAbwB1AHIA")
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 51)
        Me.Label1.Text = StringDecoder.DecodeBase64Unicode("SABlAHUAcgBlACAAZABlACAAZADpAGIAdQB0ACAAOgA=")
        Me.StartTimePicker.Enabled = False
        Me.StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.StartTimePicker.Location = New System.Drawing.Point(150, 48)
        Me.StartTimePicker.ShowUpDown = True
        Me.StartTimePicker.Size = New System.Drawing.Size(100, 20)
        Me.ShutdownCheckBox.AutoSize = True
        Me.ShutdownCheckBox.Enabled = False
        Me.ShutdownCheckBox.Location = New System.Drawing.Point(10, 76)
        Me.ShutdownCheckBox.Text = StringDecoder.DecodeBase64Unicode("RQB0AGUAaQBuAGQAcgBlACAAbAAnAG8AcgBkAGkAbgBhAHQAZQB1AHIAIADgACAAbABhACAAZgBpAG4AIABkAGUAIABsAGEAIABzAGEAdQB2AGUAZwBhAHIAZABlAA==")
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 105)
        Me.Label2.Text = StringDecoder.DecodeBase64Unicode("QQB2AGUAcgB0AGkAcgAgAHMAaQAgAGwAYQAgAGQAZQByAG4AaQDoAHIAZQAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAIABkAGEAdABlACAAZABlACAAcABsAHUAcwAgAGQAZQAgACgAagBvAHUAcgBzACkAIAA6AA==")
        Me.OldBackupDelayTextBox.Location = New System.Drawing.Point(380, 102)
        Me.OldBackupDelayTextBox.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.OldBackupDelayTextBox.Size = New System.Drawing.Size(60, 20)
        Me.PassphraseGroupBox.Controls.Add(Me.Label6)
        Me.PassphraseGroupBox.Controls.Add(Me.PassphraseStatusTextBox)
        Me.PassphraseGroupBox.Controls.Add(Me.GetPassphraseButton)
        Me.PassphraseGroupBox.Location = New System.Drawing.Point(6, 142)
        Me.PassphraseGroupBox.Size = New System.Drawing.Size(730, 60)
        Me.PassphraseGroupBox.Text = StringDecoder.DecodeBase64Unicode("QwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUA")
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 27)
        Me.Label6.Text = StringDecoder.DecodeBase64Unicode("QwBsAOkAIABkAGUAIABjAGUAdAAgAG8AcgBkAGkAbgBhAHQAZQB1AHIAIAA6AA==")
        Me.PassphraseStatusTextBox.Location = New System.Drawing.Point(150, 24)
        Me.PassphraseStatusTextBox.ReadOnly = True
        Me.PassphraseStatusTextBox.Size = New System.Drawing.Size(250, 20)
        Me.GetPassphraseButton.Location = New System.Drawing.Point(420, 22)
        Me.GetPassphraseButton.Size = New System.Drawing.Size(220, 23)
        Me.GetPassphraseButton.Text = StringDecoder.DecodeBase64Unicode("VgBvAGkAcgAgAG8AdQAgAGMAaABhAG4AZwBlAHIAIABsAGEAIABjAGwA6QAuAC4ALgA=")
        Me.GroupBox4.Controls.Add(Me.DebugModeCheckBox)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 208)
        Me.GroupBox4.Size = New System.Drawing.Size(730, 50)
        Me.GroupBox4.Text = StringDecoder.DecodeBase64Unicode("SgBvAHUAcgBuAGEAbAA=")
        Me.DebugModeCheckBox.AutoSize = True
        Me.DebugModeCheckBox.Location = New System.Drawing.Point(10, 20)
        Me.DebugModeCheckBox.Text = StringDecoder.DecodeBase64Unicode("TQBvAGQAZQAgAGQA6QBiAG8AZwBhAGcAZQAgACgAagBvAHUAcgBuAGEAbAAgAGQA6QB0AGEAaQBsAGwA6QApAA==")
        Me.DirectoryListGroupBox.Controls.Add(Me.DirectoryListDataGridView)
        Me.DirectoryListGroupBox.Controls.Add(Me.NewDirectoryButton)
        Me.DirectoryListGroupBox.Controls.Add(Me.DeleteDirectoryButton)
        Me.DirectoryListGroupBox.Controls.Add(Me.Label12)
        Me.DirectoryListGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.DirectoryListGroupBox.Size = New System.Drawing.Size(730, 300)
        Me.DirectoryListGroupBox.Text = StringDecoder.DecodeBase64Unicode("UgDpAHAAZQByAHQAbwBpAHIAZQBzACAA4AAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAcgA=")
        Me.DirectoryListDataGridView.AllowUserToAddRows = False
        Me.DirectoryListDataGridView.AllowUserToDeleteRows = False
        Me.DirectoryListDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DirectoryName, Me.IncludeSubDirectories, Me.Versions, Me.Encryption})
        Me.DirectoryListDataGridView.Location = New System.Drawing.Point(10, 20)
        Me.DirectoryListDataGridView.Size = New System.Drawing.Size(710, 240)
        Me.DirectoryListDataGridView.ReadOnly = True
        ' The rows carry their text colours, which the styles set when the list loads leave empty.
        Me.DirectoryListDataGridView.RowsDefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DirectoryListDataGridView.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.DirectoryListDataGridView.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.DirectoryName.Name = StringDecoder.DecodeBase64Unicode("RABpAHIAZQBjAHQAbwByAHkATgBhAG0AZQA=")
        Me.IncludeSubDirectories.Name = StringDecoder.DecodeBase64Unicode("SQBuAGMAbAB1AGQAZQBTAHUAYgBEAGkAcgBlAGMAdABvAHIAaQBlAHMA")
        Me.Versions.Name = StringDecoder.DecodeBase64Unicode("VgBlAHIAcwBpAG8AbgBzAA==")
        Me.Encryption.Name = StringDecoder.DecodeBase64Unicode("RQBuAGMAcgB5AHAAdABpAG8AbgA=")
        Me.NewDirectoryButton.Location = New System.Drawing.Point(10, 266)
        Me.NewDirectoryButton.Size = New System.Drawing.Size(120, 23)
        Me.NewDirectoryButton.Text = StringDecoder.DecodeBase64Unicode("QQBqAG8AdQB0AGUAcgAuAC4ALgA=")
        Me.DeleteDirectoryButton.Location = New System.Drawing.Point(140, 266)
        Me.DeleteDirectoryButton.Size = New System.Drawing.Size(120, 23)
        Me.DeleteDirectoryButton.Text = StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGkAbQBlAHIA")
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(280, 271)
        Me.Label12.Text = StringDecoder.DecodeBase64Unicode("RABvAHUAYgBsAGUALQBjAGwAaQBxAHUAZQB6ACAAcwB1AHIAIAB1AG4AIAByAOkAcABlAHIAdABvAGkAcgBlACAAcABvAHUAcgAgAGwAZQAgAG0AbwBkAGkAZgBpAGUAcgAuAA==")
        Me.ExclusionListGroupBox.Controls.Add(Me.ExclusionListDataGridView)
        Me.ExclusionListGroupBox.Controls.Add(Me.AddExclusionButton)
        Me.ExclusionListGroupBox.Controls.Add(Me.DeleteExclusionButton)
        Me.ExclusionListGroupBox.Controls.Add(Me.Label13)
        Me.ExclusionListGroupBox.Location = New System.Drawing.Point(6, 6)
        Me.ExclusionListGroupBox.Size = New System.Drawing.Size(730, 300)
        Me.ExclusionListGroupBox.Text = StringDecoder.DecodeBase64Unicode("RQB4AHQAZQBuAHMAaQBvAG4AcwAgAGUAeABjAGwAdQBlAHMAIABkAGUAIABsAGEAIABzAGEAdQB2AGUAZwBhAHIAZABlAA==")
        Me.ExclusionListDataGridView.AllowUserToAddRows = False
        Me.ExclusionListDataGridView.AllowUserToDeleteRows = False
        Me.ExclusionListDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ExclusionName, Me.ExclusionDescription})
        Me.ExclusionListDataGridView.Location = New System.Drawing.Point(10, 20)
        Me.ExclusionListDataGridView.Size = New System.Drawing.Size(710, 240)
        Me.ExclusionListDataGridView.ReadOnly = True
        ' The rows carry their text colours, which the styles set when the list loads leave empty.
        Me.ExclusionListDataGridView.RowsDefaultCellStyle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ExclusionListDataGridView.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.ExclusionListDataGridView.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.ExclusionName.Name = StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ATgBhAG0AZQA=")
        Me.ExclusionDescription.Name = StringDecoder.DecodeBase64Unicode("RQB4AGMAbAB1AHMAaQBvAG4ARABlAHMAYwByAGkAcAB0AGkAbwBuAA==")
        Me.AddExclusionButton.Location = New System.Drawing.Point(10, 266)
        Me.AddExclusionButton.Size = New System.Drawing.Size(120, 23)
        Me.AddExclusionButton.Text = StringDecoder.DecodeBase64Unicode("QQBqAG8AdQB0AGUAcgAuAC4ALgA=")
        Me.DeleteExclusionButton.Location = New System.Drawing.Point(140, 266)
        Me.DeleteExclusionButton.Size = New System.Drawing.Size(120, 23)
        Me.DeleteExclusionButton.Text = StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGkAbQBlAHIA")
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(280, 271)
        Me.Label13.Text = StringDecoder.DecodeBase64Unicode("RABvAHUAYgBsAGUALQBjAGwAaQBxAHUAZQB6ACAAcwB1AHIAIAB1AG4AZQAgAGUAeAB0AGUAbgBzAGkAbwBuACAAcABvAHUAcgAgAGwAYQAgAG0AbwBkAGkAZgBpAGUAcgAuAA==")
        Me.LogDataGridView.AllowUserToAddRows = False
        Me.LogDataGridView.AllowUserToDeleteRows = False
        Me.LogDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Line})
        Me.LogDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogDataGridView.ReadOnly = True
        Me.Line.Name = StringDecoder.DecodeBase64Unicode("TABpAG4AZQA=")
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.MainTabs)
        Me.Controls.Add(Me.MainStatusStrip)
        Me.Controls.Add(Me.MainToolStrip)
        Me.Name = StringDecoder.DecodeBase64Unicode("TQBhAGkAbgBGAG8AcgBtAA==")
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4AA==")
        ' The form opens in its small layout, sized for the global status; choosing another tab brings back the full size.
        AddHandler Me.MainTabs.SelectedIndexChanged, AddressOf Me.SaveWindowStateHandler
        CType(Me.DirectoryListDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ExclusionListDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OldBackupDelayTextBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents StatusTab As System.Windows.Forms.TabPage
    Friend WithEvents LogTab As System.Windows.Forms.TabPage
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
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
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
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
