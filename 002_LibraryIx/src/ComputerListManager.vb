Option Explicit On 

Public Class ComputerListManager


#Region "Private Constants"


    Private Const FIELD_SEPARATOR As String = ";"
    Private Const LINE_SEPARATOR As String = "#"
    ' A passphrase keeps its own separators as these escapes (and "%" as "%25").
    Private Const ESCAPE As String = "%"
    Private Const ESCAPED_ESCAPE As String = "%25"
    Private Const ESCAPED_FIELD_SEPARATOR As String = "%3B"
    Private Const ESCAPED_LINE_SEPARATOR As String = "%23"


#End Region 'Private Constants


#Region "Public Methods"

    Public Function GetComputerPassphrase(ByVal computerName As String) As String
        Dim computerLines As String()
        Dim computerList As String
        Dim fields As String()
        Dim line As String
        Try
            computerList = Utilities.byte2string(SymetricEncryption.DecodeHexStringToByteArray(SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAaQBzAHQA"))))
            If computerList Is Nothing Then
                Return ""
            End If
            fields = computerList.Split(LINE_SEPARATOR.ToCharArray)
            For Each line In fields
                If line.Length > 0 Then
                    computerLines = line.Split(FIELD_SEPARATOR.ToCharArray)
                    If computerLines(0) = computerName Then
                        Return computerLines(1).Replace(ESCAPED_FIELD_SEPARATOR, FIELD_SEPARATOR).Replace(ESCAPED_LINE_SEPARATOR, LINE_SEPARATOR).Replace(ESCAPED_ESCAPE, ESCAPE)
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
        Dim computerLines As String()
        Dim computerList As String
        Dim computerFound As Boolean
        Dim storedList As String
        Dim fields As String()
        Dim line As String
        passphrase = passphrase.Replace(ESCAPE, ESCAPED_ESCAPE).Replace(FIELD_SEPARATOR, ESCAPED_FIELD_SEPARATOR).Replace(LINE_SEPARATOR, ESCAPED_LINE_SEPARATOR)
        storedList = Utilities.byte2string(SymetricEncryption.DecodeHexStringToByteArray(SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAaQBzAHQA"))))
        computerFound = False
        computerList = ""
        If storedList IsNot Nothing Then
            fields = storedList.Split(LINE_SEPARATOR.ToCharArray)
            For Each line In fields
                If line.Length > 0 Then
                    computerLines = line.Split(FIELD_SEPARATOR.ToCharArray)
                    If computerLines(0) = computerName Then
                        computerFound = True
                        computerList = computerList & computerLines(0) & FIELD_SEPARATOR & passphrase & LINE_SEPARATOR
                    Else
                        computerList = computerList & line & LINE_SEPARATOR
                    End If
                End If
            Next
        End If
        If Not computerFound Then
            computerList = computerList & computerName & FIELD_SEPARATOR & passphrase & LINE_SEPARATOR
        End If
        If computerList.Length > 0 Then
            computerList = computerList.Substring(0, computerList.Length - 1)
        End If
        Return SettingManager.SetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QwBvAG0AcAB1AHQAZQByAEwAaQBzAHQA"), SymetricEncryption.EncodeByteArrayToHexString(Utilities.string2byte(computerList)))
    End Function


#End Region 'Public Methods


End Class
