' Answers scheduling questions for a daily backup from SettingManager values, whose keys are
' decoded by StringDecoder on every read. A time-of-day setting supplies today's slot, and stored
' start and end dates plus an interval setting drive the other checks. GetNextScheduledDate relies
' on IsStartTimeReached. The other functions read settings on their own and return False, Nothing
' or MinValue when a read or conversion throws.
Imports System.Reflection
Imports LibraryIx
Imports StringHelpers

Namespace App.Scheduling
Friend Module ScheduleWindow


    ''' <summary>
    ''' True only when today's slot has arrived and the last recorded start is at or after it. A
    ''' backup never started (no date yet) has not reached it.
    ''' </summary>
    Public Function IsStartTimeReached() As Boolean

        ' Only Hour and Minute of the setting are used, so its stored date and seconds are
        ' ignored: a value at 02:30 on any day gives today at 02:30:00.
        Dim dtCurr As New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA==")).Hour, SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA==")).Minute, 0)
        If DateTime.Now < dtCurr Then
            Return False
        End If

        ' Uses the same start key as the functions below, so a start recorded yesterday still
        ' gives False after today's slot time.
        If SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABTAHQAYQByAHQA")) < dtCurr Then
            Return False
        End If

        Return True

    End Function


    Public Function HasStartPassedEnd() As Boolean

        Try
            Dim dtStart As Date = CDate(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABTAHQAYQByAHQA")))
            Dim dtEnd As Date = CDate(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABFAG4AZAA=")))

            ' The comparison is strict, so equal start and end dates give False.
            Return dtEnd > dtStart

        Catch exc As Exception
            Return False

        End Try

    End Function


    Public Function GetWindowDuration() As TimeSpan

        Try
            Dim dtStart As Date = CDate(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABTAHQAYQByAHQA")))
            Dim dtEnd As Date = CDate(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABFAG4AZAA=")))

            Return dtEnd - dtStart

        Catch exc As Exception
            ' Nothing for a TimeSpan is TimeSpan.Zero, so a failure looks the same as equal dates.
            Return Nothing

        End Try

    End Function


    Public Function IsElapsedDaysExceeded(ByRef diffDays As Double) As Boolean

        Try
            Dim lastBackup As Date = CDate(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("TABhAHMAdABCAGEAYwBrAHUAcABTAHQAYQByAHQA")))

            Dim interval As TimeSpan = Date.Now - lastBackup

            ' Int rounds down, so 2.9 days gives 2, and the strict comparison below treats 2 as
            ' not exceeding an interval of 2.
            diffDays = Int(interval.TotalDays)

            Return diffDays > CDbl(SettingManager.GetApplicationSetting(StringDecoder.DecodeBase64Unicode("QgBhAGMAawB1AHAASQBuAHQAZQByAHYAYQBsAA==")))

        Catch ex As Exception
            Return False

        End Try

    End Function


    Public Function GetNextScheduledDate() As DateTime

        Try
            Dim dtNow As DateTime = DateTime.Now

            ' When today's slot is not yet reached or not yet started, the result is today's slot,
            ' which may already be in the past.
            If IsStartTimeReached() Then
                Dim dtStartBack As New DateTime(dtNow.Year, dtNow.Month, dtNow.Day, SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA==")).Hour, SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA==")).Minute, 0)

                Return dtStartBack.AddDays(1)

            Else
                Return New DateTime(dtNow.Year, dtNow.Month, dtNow.Day, SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA==")).Hour, SettingManager.GetApplicationSettingDate(StringDecoder.DecodeBase64Unicode("RABhAGkAbABsAHkAQgBhAGMAawB1AHAAUwB0AGEAcgB0AA==")).Minute, 0)

            End If

        Catch ex As Exception
            Return DateTime.MinValue

        End Try

    End Function


End Module
End Namespace
