Option Explicit On 

''' <summary>
''' Keeps one passphrase per computer name in a single application setting, stored as a hex string
''' of bytes that hold lines joined by LINE_SEPARATOR, each line being the name, FIELD_SEPARATOR,
''' then the escaped passphrase.
''' </summary>
Public Class ComputerListManager


#Region "Private Constants"


    Private Const FIELD_SEPARATOR As String = ";"
    Private Const LINE_SEPARATOR As String = "#"


#End Region 'Private Constants


#Region "Public Methods"

    Public Function GetComputerPassphrase(ByVal computerName As String) As String
        Dim fields As String()
        Dim computerList As String
        Dim computerLines As String()
        Dim line As String
        Try
            ' The setting is read, decoded from hex to bytes and turned back into text, so this
            ' string is the plain list, e.g. "PC1;abc#PC2;x%3By".
            computerList = Utilities.byte2string(SymetricEncryption.DecodeHexStringToByteArray(SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAaQBzAHQA"))))
            ' With nothing stored there is no computer to match, so the empty passphrase is the
            ' answer.
            If computerList Is Nothing Then
                Return ""
            End If
            computerLines = computerList.Split(LINE_SEPARATOR.ToCharArray)
            For Each line In computerLines
                ' Empty lines (an empty setting or doubled separators) are skipped, so fields(1)
                ' is only read for lines with content.
                If line.Length > 0 Then
                    fields = line.Split(FIELD_SEPARATOR.ToCharArray)
                    ' The first line whose name matches wins, so later duplicates are never
                    ' returned.
                    If fields(0) = computerName Then
                        ' Unescaping restores any ";", "#" or "%" that SetComputerPassphrase
                        ' escaped, e.g. "x%3By" comes back as "x;y".
                        Return DirectoryListManager.UnescapeField(fields(1))
                    End If
                End If
            Next
            Return ""
        Catch exceptionError As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABwAGUAbgBkAGEAbgB0ACAAbABhACAAbABlAGMAdAB1AHIAZQAgAGQAZQAgAGwAYQAgAGwAaQBzAHQAZQAgAGQAZQBzACAAbwByAGQAaQBuAGEAdABlAHUAcgBzAA=="))
            Return ""
        End Try
    End Function


    Public Function SetComputerPassphrase(ByVal computerName As String, ByVal passphrase As String) As Boolean
        Dim fields As String()
        Dim computerList As String
        Dim computerFound As Boolean
        Dim storedList As String
        Dim computerLines As String()
        Dim line As String
        ' The passphrase is escaped so its own separators cannot split the stored line.
        passphrase = DirectoryListManager.EscapeField(passphrase)
        ' Unlike the getter, this read is outside any Try block, so a failure here reaches the
        ' caller.
        storedList = Utilities.byte2string(SymetricEncryption.DecodeHexStringToByteArray(SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAaQBzAHQA"))))
        computerFound = False
        computerList = ""
        If storedList IsNot Nothing Then
            computerLines = storedList.Split(LINE_SEPARATOR.ToCharArray)
            For Each line In computerLines
                If line.Length > 0 Then
                    fields = line.Split(FIELD_SEPARATOR.ToCharArray)
                    ' The list is rebuilt line by line: a matching line gets the new passphrase
                    ' and every other line is copied unchanged.
                    If fields(0) = computerName Then
                        computerFound = True
                        computerList = computerList & fields(0) & FIELD_SEPARATOR & passphrase & LINE_SEPARATOR
                    Else
                        computerList = computerList & line & LINE_SEPARATOR
                    End If
                End If
            Next
        End If
        If Not computerFound Then
            ' An unknown computer is appended at the end of the list.
            computerList = computerList & computerName & FIELD_SEPARATOR & passphrase & LINE_SEPARATOR
        End If
        If computerList.Length > 0 Then
            ' Drops the final LINE_SEPARATOR, e.g. "PC1;abc#PC2;xyz#" becomes "PC1;abc#PC2;xyz".
            computerList = computerList.Substring(0, computerList.Length - 1)
        End If
        ' The list is hex-encoded again and the setting store's success flag is returned as this
        ' method's result.
        Return SettingManager.SetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAaQBzAHQA"), SymetricEncryption.EncodeByteArrayToHexString(Utilities.string2byte(computerList)))
    End Function


#End Region 'Public Methods


End Class
