' Builds a one-line status message about the backup configuration and schedule from application
' settings read through LibraryIx.SettingManager and the next run time from ScheduleWindow. The
' text goes back through the ByRef argument, and the Boolean result only reports whether reading
' those values threw.
Imports App.Scheduling
Imports StringHelpers

Namespace BackupRestore2
Module AppSettings

    ''' <summary>
    ''' Check the application setting values
    ''' </summary>
    Public Function TryLoadConfiguration(ByRef returnTxt As String) As Boolean
        Try
            ' The checks run in a fixed order and the first match wins, so a value other than 1
            ' here returns before the second setting is read.
            If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAAQwBvAG4AZgBpAGcAdQByAGEAdABpAG8AbgBDAG8AbQBwAGwAZQB0AGUA")) <> 1 Then
                returnTxt = StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4ACAAbgAnAGUAcwB0ACAAcABhAHMAIABjAG8AbgBmAGkAZwB1AHIA6QAuACAAQwBsAGkAcQB1AGUAegAgAGwAJwBpAGMA9ABuAGUAIABwAG8AdQByACAAbABhAG4AYwBlAHIAIABsACcAYQBzAHMAaQBzAHQAYQBuAHQAIABkAGUAIABjAG8AbgBmAGkAZwB1AHIAYQB0AGkAbwBuAC4A")
                Return True
            End If

            If LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAFAAcgBvAGcAcgBlAHMAcwA=")) = 1 Then
                ' The raw value of another setting is appended as read, with no formatting.
                returnTxt = StringDecoder.DecodeBase64Unicode("UwBhAHUAdgBlAGcAYQByAGQAZQAgAGUAbgAgAGMAbwB1AHIAcwAuACAATgBvAG0AYgByAGUAIABkAGUAIABmAGkAYwBoAGkAZQByAHMAIABzAGEAdQB2AGUAZwBhAHIAZADpAHMAIAA6ACAA") + LibraryIx.SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QwB1AHIAcgBlAG4AdABCAGEAYwBrAHUAcABGAGkAbABlAHMAUwBlAG4AdAA="))
                Return True
            End If

            returnTxt = StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4ACAAZQBuACAAZgBvAG4AYwB0AGkAbwBuAG4AZQBtAGUAbgB0AC4AIABQAHIAbwBjAGgAYQBpAG4AZQAgAHMAYQB1AHYAZQBnAGEAcgBkAGUAIAA6ACAA") + ScheduleWindow.GetNextScheduledDate().ToString(StringDecoder.DecodeBase64Unicode("bABlACAAZABkAC8ATQBNAC8AeQB5AHkAeQAgAOAAIABIAEgAOgBtAG0A"))

        Catch ex As Exception
            ' On an exception returnTxt keeps whatever the caller passed in, so callers should
            ' test the result before using the text.
            Return False
        End Try

        Return True
    End Function

End Module
End Namespace
