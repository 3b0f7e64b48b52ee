Imports LibraryIx
Imports StringHelpers

Namespace BackupIx
''' <summary>
''' Setup step for the proxy settings of MainForm's Connection tab (same settings, same enabling
''' rules), then RegisterUserForm.
''' </summary>
Public Class ConnectionConfigurationForm
    ''' <summary>
    ''' The seven proxy settings are read into the controls. The check boxes take the stored 1 or 0
    ''' through Visual Basic's implicit conversion to Boolean.
    ''' </summary>
    Private Sub ConnectionConfigurationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UseIeParametersCheckBox.Checked = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAEkARQBQAGEAcgBhAG0AZQB0AGUAcgBzAA=="))
        ProxyNeededCheckBox.Checked = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAA=="))
        ProxyUsernameTextBox.Text = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAHIAbgBhAG0AZQA="))
        ProxyPasswordTextBox.Text = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UARjIM4NmMD8SHRVKDFiVIBHSpHbVWGQXAJ="))
        ProxyServerTextBox.Text = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFMAZQByAHYAZQByAA=="))
        ProxyDomainTextBox.Text = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AEQAbwBtAGEAaQBuAA=="))
        ProxyPortTextBox.Text = SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAbwByAHQA"))
        ' The handlers are called directly because setting Checked raises CheckedChanged only when
        ' the value changes. For example, with both boxes stored as 1, the first call enables the
        ' five fields, and the second disables them along with ProxyNeededCheckBox.
        ProxyNeededCheckBox_CheckedChanged(Nothing, Nothing)
        UseIeParametersCheckBox_CheckedChanged(Nothing, Nothing)
    End Sub

    ' The Connection tab's rules (SettingsBinder): ProxyNeeded enables the proxy fields; the IE
    ' parameters disable or enable them all with ProxyNeeded, and are applied last on load.
    Private Sub ProxyNeededCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProxyNeededCheckBox.CheckedChanged
        ' The handlers ignore their arguments, so the direct calls from Load can pass Nothing.
        SetProxyFieldsEnabled(ProxyNeededCheckBox.Checked)
    End Sub

    Private Sub UseIeParametersCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UseIeParametersCheckBox.CheckedChanged
        ' While the IE parameters are used, ProxyNeeded cannot be toggled, so its state cannot
        ' re-enable the fields.
        ProxyNeededCheckBox.Enabled = Not UseIeParametersCheckBox.Checked
        SetProxyFieldsEnabled(Not UseIeParametersCheckBox.Checked)
    End Sub

    ''' <summary>
    ''' One helper sets all five proxy fields alike, so both rules always act on the same set.
    ''' </summary>
    Private Sub SetProxyFieldsEnabled(ByVal enabled As Boolean)
        ProxyUsernameTextBox.Enabled = enabled
        ProxyPasswordTextBox.Enabled = enabled
        ProxyServerTextBox.Enabled = enabled
        ProxyDomainTextBox.Enabled = enabled
        ProxyPortTextBox.Enabled = enabled
    End Sub

    ''' <summary>
    ''' Every field is written, including disabled ones, so values typed before a box was checked
    ''' are still kept.
    ''' </summary>
    Private Sub ModifyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ModifyButton.Click
        ' Check boxes are stored as 1 or 0, as SettingsBinder.SaveProxySettings does.
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAEkARQBQAGEAcgBhAG0AZQB0AGUAcgBzAA=="), IIf(UseIeParametersCheckBox.Checked, 1, 0))
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAA=="), IIf(ProxyNeededCheckBox.Checked, 1, 0))
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAHIAbgBhAG0AZQA="), ProxyUsernameTextBox.Text)
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UARjIM4NmMD8SHRVKDFiVIBHSpHbVWGQXAJ="), ProxyPasswordTextBox.Text)
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFMAZQByAHYAZQByAA=="), ProxyServerTextBox.Text)
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AEQAbwBtAGEAaQBuAA=="), ProxyDomainTextBox.Text)
        SettingManager.SetApplicationSetting(StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAbwByAHQA"), ProxyPortTextBox.Text)
        ' The form closes before the next setup step opens. My.Forms gives the default instance of
        ' RegisterUserForm.
        Me.Close()
        My.Forms.RegisterUserForm.Show()
    End Sub

    ''' <summary>
    ''' Cancel saves nothing and goes back to the welcome step of the setup.
    ''' </summary>
    Private Sub CancButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancButton.Click
        Me.Close()
        My.Forms.ConfigurationWelcomeForm.Show()
    End Sub
End Class
End Namespace
