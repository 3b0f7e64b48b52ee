' Stores and reads application settings as named string values in one subkey of the local-machine
' registry hive, with every key and value name built from character codes. SetApplicationSetting
' and GetApplicationSetting each open the same two-level key path, do one write or read, and close
' the keys again, so no open handle is kept between calls. InitialiseApplicationSettings calls the
' writer once per default and overwrites whatever is already stored. GetApplicationSettingDate and
' GetApplicationSettingDbl wrap the string reader and turn missing or unparsable text into a fixed
' fallback.
Imports Microsoft.Win32

Public Class SettingManager


    '*********************************************************************************
    '  InitialiseApplicationSettings 
    '   initialise settings in registry
    '*********************************************************************************
    Public Shared Function InitialiseApplicationSettings() As Boolean
        ' The defaults are written in order. SetApplicationSetting catches its own errors and
        ' reports them as False, so one failed write does not stop the later ones.
        Try
            Dim sResult As Boolean

            ' Numeric defaults pass through CInt and are then converted to text for the String
            ' parameter. For example, CInt(262144) is stored as the string value "262144", not as
            ' a registry number. They read back as text, and GetApplicationSettingDbl turns them
            ' into numbers again.
            sResult = SetApplicationSetting(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(73) + Chr(110) + Chr(80) + Chr(114) + Chr(111) + Chr(103) + Chr(114) + Chr(101) + Chr(115) + Chr(115), CInt(0))
            sResult = SetApplicationSetting(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(82) + Chr(101) + Chr(113) + Chr(117) + Chr(101) + Chr(115) + Chr(116) + Chr(101) + Chr(100), CInt(0))
            sResult = SetApplicationSetting(Chr(67) + Chr(117) + Chr(114) + Chr(114) + Chr(101) + Chr(110) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(83) + Chr(116) + Chr(97) + Chr(116) + Chr(117) + Chr(115), CInt(100))
            sResult = SetApplicationSetting(Chr(85) + Chr(112) + Chr(108) + Chr(111) + Chr(97) + Chr(100) + Chr(83) + Chr(112) + Chr(101) + Chr(101) + Chr(100), CInt(0))
            sResult = SetApplicationSetting(Chr(85) + Chr(115) + Chr(101) + Chr(114) + Chr(110) + Chr(97) + Chr(109) + Chr(101), "")
            sResult = SetApplicationSetting(Chr(80) + Chr(97) + Chr(115) + Chr(115) + Chr(119) + Chr(111) + Chr(114) + Chr(100), "")
            sResult = SetApplicationSetting(Chr(68) + Chr(105) + Chr(114) + Chr(101) + Chr(99) + Chr(116) + Chr(111) + Chr(114) + Chr(121) + Chr(76) + Chr(105) + Chr(115) + Chr(116), "")
            sResult = SetApplicationSetting(Chr(67) + Chr(111) + Chr(109) + Chr(112) + Chr(117) + Chr(116) + Chr(101) + Chr(114) + Chr(76) + Chr(105) + Chr(115) + Chr(116), "")
            sResult = SetApplicationSetting(Chr(86) + Chr(101) + Chr(114) + Chr(115) + Chr(105) + Chr(111) + Chr(110) + Chr(115) + Chr(84) + Chr(111) + Chr(75) + Chr(101) + Chr(101) + Chr(112), CInt(3))
            sResult = SetApplicationSetting(Chr(66) + Chr(108) + Chr(111) + Chr(99) + Chr(107) + Chr(83) + Chr(105) + Chr(122) + Chr(101), CInt(262144))
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(85) + Chr(115) + Chr(101) + Chr(73) + Chr(69) + Chr(80) + Chr(97) + Chr(114) + Chr(97) + Chr(109) + Chr(101) + Chr(116) + Chr(101) + Chr(114) + Chr(115), CInt(1))
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(78) + Chr(101) + Chr(101) + Chr(100) + Chr(101) + Chr(100), CInt(0))
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(85) + Chr(115) + Chr(101) + Chr(114) + Chr(110) + Chr(97) + Chr(109) + Chr(101), "")
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(80) + Chr(97) + Chr(115) + Chr(115) + Chr(87) + Chr(111) + Chr(114) + Chr(100), "")
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(83) + Chr(101) + Chr(114) + Chr(118) + Chr(101) + Chr(114), "")
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(68) + Chr(111) + Chr(109) + Chr(97) + Chr(105) + Chr(110), "")
            sResult = SetApplicationSetting(Chr(80) + Chr(114) + Chr(111) + Chr(120) + Chr(121) + Chr(80) + Chr(111) + Chr(114) + Chr(116), "")
            sResult = SetApplicationSetting(Chr(65) + Chr(117) + Chr(116) + Chr(111) + Chr(109) + Chr(97) + Chr(116) + Chr(105) + Chr(99) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112), CInt(1))
            ' Text defaults built from character codes are stored exactly as written. A value
            ' meant to be read through GetApplicationSettingDate must pass IsDate under the
            ' current culture, or that reader returns its own fallback instead.
            sResult = SetApplicationSetting(Chr(68) + Chr(97) + Chr(105) + Chr(108) + Chr(108) + Chr(121) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(83) + Chr(116) + Chr(97) + Chr(114) + Chr(116), Chr(49) + Chr(48) + Chr(47) + Chr(48) + Chr(49) + Chr(47) + Chr(50) + Chr(48) + Chr(48) + Chr(49) + Chr(32) + Chr(49) + Chr(56) + Chr(58) + Chr(48) + Chr(48))
            ' The default here is a one-character string, stored as text like the numeric
            ' defaults.
            sResult = SetApplicationSetting(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(73) + Chr(110) + Chr(116) + Chr(101) + Chr(114) + Chr(118) + Chr(97) + Chr(108), Chr(49))
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(83) + Chr(116) + Chr(97) + Chr(114) + Chr(116), "")
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(69) + Chr(110) + Chr(100), "")
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(78) + Chr(117) + Chr(109) + Chr(98) + Chr(101) + Chr(114) + Chr(69) + Chr(114) + Chr(114) + Chr(111) + Chr(114) + Chr(115), CInt(0))
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(82) + Chr(101) + Chr(115) + Chr(117) + Chr(108) + Chr(116), "")
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(66) + Chr(121) + Chr(116) + Chr(101) + Chr(115) + Chr(83) + Chr(101) + Chr(110) + Chr(116), CInt(0))
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(70) + Chr(105) + Chr(108) + Chr(101) + Chr(115) + Chr(83) + Chr(101) + Chr(110) + Chr(116), CInt(0))
            sResult = SetApplicationSetting(Chr(76) + Chr(97) + Chr(115) + Chr(116) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(70) + Chr(105) + Chr(108) + Chr(101) + Chr(115) + Chr(83) + Chr(99) + Chr(97) + Chr(110) + Chr(110) + Chr(101) + Chr(100), CInt(0))
            sResult = SetApplicationSetting(Chr(78) + Chr(111) + Chr(116) + Chr(105) + Chr(102) + Chr(105) + Chr(99) + Chr(97) + Chr(116) + Chr(105) + Chr(111) + Chr(110) + Chr(76) + Chr(105) + Chr(115) + Chr(116), "")
            sResult = SetApplicationSetting(Chr(83) + Chr(104) + Chr(117) + Chr(116) + Chr(100) + Chr(111) + Chr(119) + Chr(110) + Chr(65) + Chr(102) + Chr(116) + Chr(101) + Chr(114) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112), CInt(0))
            sResult = SetApplicationSetting(Chr(68) + Chr(101) + Chr(98) + Chr(117) + Chr(103) + Chr(77) + Chr(111) + Chr(100) + Chr(101), CInt(0))
            sResult = SetApplicationSetting(Chr(85) + Chr(115) + Chr(101) + Chr(80) + Chr(97) + Chr(115) + Chr(115) + Chr(112) + Chr(104) + Chr(114) + Chr(97) + Chr(115) + Chr(101), CInt(1))
            sResult = SetApplicationSetting(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(67) + Chr(111) + Chr(110) + Chr(102) + Chr(105) + Chr(103) + Chr(117) + Chr(114) + Chr(97) + Chr(116) + Chr(105) + Chr(111) + Chr(110) + Chr(67) + Chr(111) + Chr(109) + Chr(112) + Chr(108) + Chr(101) + Chr(116) + Chr(101), CInt(0))
            sResult = SetApplicationSetting(Chr(82) + Chr(101) + Chr(115) + Chr(116) + Chr(111) + Chr(114) + Chr(101) + Chr(67) + Chr(111) + Chr(110) + Chr(102) + Chr(105) + Chr(103) + Chr(117) + Chr(114) + Chr(97) + Chr(116) + Chr(105) + Chr(111) + Chr(110) + Chr(67) + Chr(111) + Chr(109) + Chr(112) + Chr(108) + Chr(101) + Chr(116) + Chr(101), CInt(0))
            sResult = SetApplicationSetting(Chr(83) + Chr(101) + Chr(114) + Chr(118) + Chr(101) + Chr(114) + Chr(81) + Chr(117) + Chr(111) + Chr(116) + Chr(97), CInt(0))
            sResult = SetApplicationSetting(Chr(83) + Chr(101) + Chr(114) + Chr(118) + Chr(101) + Chr(114) + Chr(69) + Chr(120) + Chr(112) + Chr(105) + Chr(114) + Chr(97) + Chr(116) + Chr(105) + Chr(111) + Chr(110) + Chr(68) + Chr(97) + Chr(116) + Chr(101), "")
            sResult = SetApplicationSetting(Chr(83) + Chr(101) + Chr(114) + Chr(118) + Chr(101) + Chr(114) + Chr(84) + Chr(111) + Chr(116) + Chr(97) + Chr(108) + Chr(70) + Chr(105) + Chr(108) + Chr(101) + Chr(86) + Chr(111) + Chr(108) + Chr(117) + Chr(109) + Chr(101), CInt(0))
            ' These last two defaults are fixed strings. Nothing here checks them against the
            ' machine the program runs on.
            sResult = SetApplicationSetting(Chr(65) + Chr(112) + Chr(112) + Chr(108) + Chr(105) + Chr(99) + Chr(97) + Chr(116) + Chr(105) + Chr(111) + Chr(110) + Chr(80) + Chr(97) + Chr(116) + Chr(104), Chr(99) + Chr(58) + Chr(92) + Chr(80) + Chr(114) + Chr(111) + Chr(103) + Chr(114) + Chr(97) + Chr(109) + Chr(32) + Chr(70) + Chr(105) + Chr(108) + Chr(101) + Chr(115) + Chr(92) + Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(73) + Chr(120))
            sResult = SetApplicationSetting(Chr(84) + Chr(101) + Chr(109) + Chr(112) + Chr(111) + Chr(114) + Chr(97) + Chr(114) + Chr(121) + Chr(68) + Chr(105) + Chr(114), Chr(99) + Chr(58) + Chr(92) + Chr(87) + Chr(73) + Chr(78) + Chr(68) + Chr(79) + Chr(87) + Chr(83) + Chr(92) + Chr(84) + Chr(101) + Chr(109) + Chr(112))
            ' True is returned whatever the individual writes reported, so a caller cannot tell
            ' from this result whether every default was stored.
            Return True
        Catch ex As Exception
            ' Reached only if something outside SetApplicationSetting's own error handling throws,
            ' because that method never lets its exceptions escape.
            Return False
        End Try
    End Function

    '*********************************************************************************
    '  SetApplicationSetting 
    '*********************************************************************************
    Public Shared Function SetApplicationSetting(ByVal name As String, ByVal value As String) As Boolean
        ' Any failure while opening, creating or writing the key is logged in the Catch and
        ' returned as False, never thrown to the caller.
        Try
            Dim hklm As RegistryKey = Registry.LocalMachine
            ' The parent subkey is opened with write access, which can throw when the process
            ' lacks rights to the local-machine hive. If the subkey is not found, software is
            ' Nothing and the next line raises an error, which the Catch logs and turns into
            ' False.
            Dim software As RegistryKey = hklm.OpenSubKey(Chr(83) + Chr(79) + Chr(70) + Chr(84) + Chr(87) + Chr(65) + Chr(82) + Chr(69), True)
            ' The program's own subkey is opened for writing first and created only when
            ' OpenSubKey returns Nothing. This means the first call to write any setting also
            ' creates the key.
            Dim bc As RegistryKey = software.OpenSubKey(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(73) + Chr(120), True)
            If bc Is Nothing Then
                ' CreateSubKey returns the key already open for writing, so the SetValue below
                ' works on either path.
                bc = software.CreateSubKey(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(73) + Chr(120), RegistryKeyPermissionCheck.Default)
            End If
            ' Passing a String stores a string value and replaces any existing value of the same
            ' name, whatever kind it was before.
            bc.SetValue(name, value)
            ' The child key is closed before its parent. Both are reopened on every call, so no
            ' handle is shared with GetApplicationSetting.
            bc.Close()
            software.Close()
            Return True
        Catch ex As Exception
            ' The log call takes a category and a message, both built from character codes, and
            ' appends the exception text to the message.
            Utilities.Log(Chr(68) + Chr(69) + Chr(66) + Chr(85) + Chr(71), Chr(69) + Chr(114) + Chr(114) + Chr(111) + Chr(114) + Chr(32) + Chr(83) + Chr(101) + Chr(116) + Chr(83) + Chr(101) + Chr(116) + Chr(116) + Chr(105) + Chr(110) + Chr(103) + Chr(32) + Chr(58) + Chr(32) + ex.Message)
            Return False
        End Try
    End Function
    ' SetApplicationSetting 
    '   write a new setting key to the registry
    '*********************************************************************************

    '*********************************************************************************
    '  GetApplicationSettingDate 
    '   Retrieve a date setting value from registry
    '*********************************************************************************
    Public Overloads Shared Function GetApplicationSettingDate(ByVal name As String) As Date
        ' The reader returns Nothing when the key is missing or the read failed. It returns an
        ' empty string when only the value name is missing.
        Dim dVal As String = GetApplicationSetting(name)
        ' IIf evaluates both branches and returns an Object that CDate converts. A stored value
        ' that IsDate rejects, for example "abc", gives the fixed fallback text parsed under the
        ' current culture instead.
        Return CDate(IIf(Not dVal Is Nothing AndAlso IsDate(dVal), dVal, Chr(49) + Chr(48) + Chr(47) + Chr(48) + Chr(49) + Chr(47) + Chr(49) + Chr(55) + Chr(53) + Chr(51) + Chr(32) + Chr(48) + Chr(48) + Chr(58) + Chr(48) + Chr(48)))
    End Function
    ' GetApplicationSettingDate 
    '   Retrieve a date setting value from registry
    '*********************************************************************************

    '*********************************************************************************
    '  GetApplicationSettingDbl 
    '   Retrieve a double setting value from registry
    '*********************************************************************************
    Public Overloads Shared Function GetApplicationSettingDbl(ByVal name As String) As Double
        Dim dVal As String = GetApplicationSetting(name)
        ' Nothing means the key was absent or the read raised an error. Either case reads as 0
        ' rather than reaching the numeric check.
        If dVal Is Nothing Then
            Return 0
        End If
        ' Text that IsNumeric accepts is converted by CDbl under the current culture. For example,
        ' a stored "262144" becomes 262144.0, while "abc" falls back to 0.
        Return CDbl(IIf(Not dVal Is Nothing AndAlso IsNumeric(dVal), dVal, 0))
    End Function
    ' GetApplicationSettingDbl 
    '   Retrieve a double setting value from registry
    '*********************************************************************************

    '*********************************************************************************
    '  GetApplicationSetting 
    '   Retrieve a setting key value from the registry
    '*********************************************************************************
    Public Shared Function GetApplicationSetting(ByVal name As String) As String
        ' The method has three results: Nothing when the key is missing or an error occurs, an
        ' empty string when the value name is absent, and the stored value as text otherwise.
        Try
            Dim hklm As RegistryKey = Registry.LocalMachine
            ' Even this read opens the parent key with write access. A process without write
            ' rights gets an exception here, and the Catch turns it into a logged Nothing.
            Dim software As RegistryKey = hklm.OpenSubKey(Chr(83) + Chr(79) + Chr(70) + Chr(84) + Chr(87) + Chr(65) + Chr(82) + Chr(69), True)
            Dim bc As RegistryKey = software.OpenSubKey(Chr(66) + Chr(97) + Chr(99) + Chr(107) + Chr(117) + Chr(112) + Chr(73) + Chr(120), True)
            ' The parent key is closed before the early return, so a missing program key leaves no
            ' handle open.
            If bc Is Nothing Then software.Close() : Return Nothing
            ' GetValue returns Nothing for a value name that does not exist. Both keys are closed
            ' before the result is examined.
            Dim oVal As Object = bc.GetValue(name)
            bc.Close()
            software.Close()
            If oVal Is Nothing Then Return ""
            ' CStr passes a string value through unchanged. A numeric registry value would become
            ' its text, for example 3 becomes "3". A value CStr cannot convert raises an error,
            ' which is logged and returned as Nothing.
            Return CStr(oVal)
        Catch ex As Exception
            ' The same log category is used as in the writer, with a message that differs in its
            ' wording before the exception text.
            Utilities.Log(Chr(68) + Chr(69) + Chr(66) + Chr(85) + Chr(71), Chr(69) + Chr(114) + Chr(114) + Chr(111) + Chr(114) + Chr(32) + Chr(71) + Chr(101) + Chr(116) + Chr(83) + Chr(101) + Chr(116) + Chr(116) + Chr(105) + Chr(110) + Chr(103) + Chr(32) + Chr(58) + Chr(32) + ex.Message)
            Return Nothing
        End Try
    End Function
    'GetApplicationSetting

End Class
