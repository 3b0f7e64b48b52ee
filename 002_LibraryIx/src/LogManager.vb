Imports System.IO

''' <summary>
''' The program's log: one dated, typed line per entry in BackupIx.log under ApplicationPath.
''' DEBUG entries are written only while the DebugMode setting is 1.
''' </summary>
Public Class LogManager

    ' GetApplicationSetting logs its own failures, which would come back here without end.
    <ThreadStatic()> Private Shared writing As Boolean

    Private reader As StreamReader

    Private Shared Function LogFilePath() As String
        Dim appPath As String = SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("QQBwAHAAbABpAGMAYQB0AGkAbwBuAFAAYQB0AGgA"))
        If String.IsNullOrEmpty(appPath) Then Return Nothing
        Return appPath & StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") & StringHelpers.StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQB4AC4AbABvAGcA")
    End Function

    Public Function AddLogEntry(ByVal type As String, ByVal message As String) As Boolean
        If writing Then Return False
        writing = True
        Try
            If type = StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA==") AndAlso SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("RABlAGIAdQBnAE0AbwBkAGUA")) <> StringHelpers.StringDecoder.DecodeBase64Unicode("MQA=") Then
                Return False
            End If
            Dim path As String = LogFilePath()
            If path Is Nothing Then Return False
            File.AppendAllText(path, DateTime.Now.ToString(StringHelpers.StringDecoder.DecodeBase64Unicode("ZABkAC8ATQBNAC8AeQB5AHkAeQAgAEgASAA6AG0AbQA6AHMAcwA=")) & StringHelpers.StringDecoder.DecodeBase64Unicode("IAA=") & type & StringHelpers.StringDecoder.DecodeBase64Unicode("IAA=") & message & Environment.NewLine)
            Return True
        Catch ex As Exception
            Return False
        Finally
            writing = False
        End Try
    End Function

    ''' <summary>
    ''' Gives the log file's next line on each call, and Nothing once the end is reached (or when
    ''' there is no log file).
    ''' </summary>
    Public Function ReadLogFile() As String
        If reader Is Nothing Then
            Dim path As String = LogFilePath()
            If path Is Nothing OrElse Not File.Exists(path) Then Return Nothing
            reader = New StreamReader(New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
        End If
        Dim line As String = reader.ReadLine()
        If line Is Nothing Then
            reader.Close()
            reader = Nothing
        End If
        Return line
    End Function

End Class
