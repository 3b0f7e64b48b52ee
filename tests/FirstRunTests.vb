Imports LibraryIx

' The first-run configuration: welcome, connection, account, passphrase, through the
' forms' own handlers against the server stand-in (TestSupport's account has this computer).
Public Class FirstRunTests

    ''' <summary>
    ''' Returns the project's shared default form instances, so a test reads the very forms that the
    ''' handlers show or hide, and a Visible check sees the step a click moved to.
    ''' </summary>
    Private Shared Function Forms() As Global.My.MyProject.MyForms
        Return Global.My.MyProject.Forms
    End Function

    ' An account whose only computer is another one, so that this computer is new to it.
    Private Shared Function NewAccount() As String
        ' "fr" plus the first 12 hex digits of a fresh GUID gives a 14-character name that no
        ' earlier run has registered.
        Dim user As String = "fr" & Guid.NewGuid().ToString("N").Substring(0, 12)
        ' Registers through the web service class directly with the computer name "autre-pc", so
        ' that ServerCheckUserComputer later answers YES for this machine (see the test of account
        ' answers).
        Call New webservice.ServerRegisterUserComputer.filewsdl().ServerRegisterUserComputer(user, TestSupport.Pass, "autre-pc", user & "@example.com")
        Return user
    End Function

    <Fact>
    Public Sub WelcomeCreatesTheDataFolderThenConnectionStepGoesOnOrBack()
        ' A fresh GUID folder under Prepare's directory makes sure dataDir does not exist yet, so
        ' the check after the click shows that the welcome handler created it.
        Dim dataDir As String = Path.Combine(TestSupport.Prepare(), Guid.NewGuid().ToString("N"), "data")
        SettingManager.SetApplicationSetting("ApplicationPath", dataDir)
        Forms.ConfigurationWelcomeForm.Show()
        Forms.ConfigurationWelcomeForm.OK_Button.PerformClick()
        Assert.True(Directory.Exists(dataDir))
        ' Cancel on the connection step goes back: the welcome form must be visible again, and
        ' clicking OK there reopens the connection step.
        Forms.ConnectionConfigurationForm.CancButton.PerformClick()
        Assert.True(Forms.ConfigurationWelcomeForm.Visible)
        Forms.ConfigurationWelcomeForm.OK_Button.PerformClick()
        Forms.ConnectionConfigurationForm.ModifyButton.PerformClick()
        Assert.True(Forms.RegisterUserForm.Visible)
        ' Saving the connection step opens RegisterUserForm; it is closed so that the shared
        ' instance is not left open for the next test.
        Forms.RegisterUserForm.Close()
    End Sub

    <Fact>
    Public Sub ConnectionStepEnablesAsTheConnectionTabAndSavesItsSettings()
        TestSupport.Prepare()
        ' Set before Show so that the form loads with the IE parameters in use, which keeps
        ' ProxyNeededCheckBox disabled.
        SettingManager.SetApplicationSetting("ProxyUseIEParameters", "1")
        Dim f = Forms.ConnectionConfigurationForm
        f.Show()
        Assert.False(f.ProxyNeededCheckBox.Enabled)
        ' Each box enables the next: unchecking IE parameters enables ProxyNeeded, and checking
        ' ProxyNeeded enables the server field.
        f.UseIeParametersCheckBox.Checked = False
        Assert.True(f.ProxyNeededCheckBox.Enabled)
        f.ProxyNeededCheckBox.Checked = True
        Assert.True(f.ProxyServerTextBox.Enabled)
        f.ProxyServerTextBox.Text = "proxy.exemple"
        f.ProxyPasswordTextBox.Text = "pp"
        ' Unchecking disables the field again but keeps the text typed into it, and the checks
        ' below show that this text is still saved.
        f.ProxyNeededCheckBox.Checked = False
        Assert.False(f.ProxyServerTextBox.Enabled)
        ' Saving writes every field, so ProxyNeeded is stored as "0" while ProxyServer and
        ' ProxyPassWord keep the values typed above.
        f.ModifyButton.PerformClick()
        Assert.Equal("0", SettingManager.GetApplicationSetting("ProxyUseIEParameters"))
        Assert.Equal("0", SettingManager.GetApplicationSetting("ProxyNeeded"))
        Assert.Equal("proxy.exemple", SettingManager.GetApplicationSetting("ProxyServer"))
        Assert.Equal("pp", SettingManager.GetApplicationSetting("ProxyPassWord"))
        Forms.RegisterUserForm.Close()
    End Sub

    <Fact>
    Public Sub RightPasswordRegistersTheComputerAndOpensThePassphraseStep()
        TestSupport.Prepare()
        ' Emptied first, so the check below proves that registering fetched a quota from the
        ' server.
        SettingManager.SetApplicationSetting("ServerQuota", "")
        Dim f = Forms.RegisterUserForm
        f.Show()
        f.username.Text = TestSupport.User
        f.password.Text = TestSupport.Pass
        f.ModifyButton.PerformClick()
        Assert.True(Forms.PassPhraseForm.Visible)
        ' NewPcTextBox carries the server's answer for this computer; the account already has it,
        ' as the NO case of the test of account answers also shows.
        Assert.Equal("NO", Forms.PassPhraseForm.NewPcTextBox.Text)
        Assert.NotEqual("", SettingManager.GetApplicationSetting("ServerQuota"))
        Forms.PassPhraseForm.Close()
    End Sub

    <Fact>
    Public Sub AccountAndComputerAnswersThatRegistrationRestsOn()
        TestSupport.Prepare()
        ' A wrong password only has to produce some code other than Ok.
        Assert.NotEqual(WebServices.ServerCheckUserReturnCode.Ok, WebServices.ServerCheckUser(TestSupport.User, "faux", ""))
        ' The new account knows only "autre-pc", so this computer is new to it (YES); the shared
        ' account already has it (NO); a wrong password gives neither answer.
        Assert.Equal(WebServices.ServerCheckUserComputerReturnCode.YES, WebServices.ServerCheckUserComputer(NewAccount(), TestSupport.Pass))
        Assert.Equal(WebServices.ServerCheckUserComputerReturnCode.NO, WebServices.ServerCheckUserComputer(TestSupport.User, TestSupport.Pass))
        Dim other = WebServices.ServerCheckUserComputer(TestSupport.User, "faux")
        Assert.True(other <> WebServices.ServerCheckUserComputerReturnCode.YES AndAlso other <> WebServices.ServerCheckUserComputerReturnCode.NO)
    End Sub

    <Fact>
    Public Sub PassphraseIsRegisteredForANewComputerAndCheckedForAKnownOne()
        TestSupport.Prepare()
        ' Kept so that it can be put back at the end, leaving the local passphrase as other tests
        ' found it.
        Dim oldPassphrase As String = UserInfos.GetLocalPassphrase()
        Dim user As String = NewAccount()
        UserInfos.SetLocalUsername(user)
        ' This computer must be on the account before a passphrase can be registered for it.
        WebServices.ServerRegisterComputer(user, TestSupport.Pass)
        SettingManager.SetApplicationSetting("BackupConfigurationComplete", "0")
        ' Exactly passPhraseLength characters, which is the length the form accepts.
        Dim key As New String("k"c, UserInfos.passPhraseLength)
        Dim f As New BackupIx.PassPhraseForm
        ' "YES" takes the new-computer branch, where the passphrase is registered; a non-empty
        ' return is an error message.
        f.NewPcTextBox.Text = "YES"
        ' A short passphrase is refused with a message that names the required length; the valid
        ' key returns "" and both marks the configuration complete and stores the key locally.
        Assert.Contains(CStr(UserInfos.passPhraseLength), f.RegisterPassphrase("court"))
        Assert.Equal("", f.RegisterPassphrase(key))
        Assert.Equal("1", SettingManager.GetApplicationSetting("BackupConfigurationComplete"))
        Assert.Equal(key, UserInfos.GetLocalPassphrase())

        SettingManager.SetApplicationSetting("BackupConfigurationComplete", "0")
        ' "NO" takes the known-computer branch, where the passphrase is checked against the
        ' server: a different passphrase of the right length fails and leaves the flag at "0".
        f.NewPcTextBox.Text = "NO"
        Assert.NotEqual("", f.RegisterPassphrase(New String("x"c, UserInfos.passPhraseLength)))
        Assert.Equal("0", SettingManager.GetApplicationSetting("BackupConfigurationComplete"))
        ' The OK button reads PassPhraseTextBox, so the registered key passes the check, completes
        ' the configuration and opens MainForm.
        f.PassPhraseTextBox.Text = key
        f.Show()
        f.OK_Button.PerformClick()
        Assert.Equal("1", SettingManager.GetApplicationSetting("BackupConfigurationComplete"))
        Assert.True(Forms.MainForm.Visible)
        Forms.MainForm.Close()
        UserInfos.SetLocalPassphrase(oldPassphrase)
    End Sub

    <Fact>
    Public Sub ExitRegistrationFormReadsItsTextFromItsResources()
        Using f As New BackupIx.ExitRegistrationForm
            Assert.Contains("BackupIx", f.Label4.Text)
        End Using
    End Sub

End Class
