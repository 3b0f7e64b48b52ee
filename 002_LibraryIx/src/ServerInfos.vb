' Checks the server with the locally stored username and password through the WebServices layer,
' and reports the outcome as a Boolean. The two connection checks also return a decoded user
' message through a ByRef argument. The computer-info call copies server values into application
' settings, and the upload test times repeated check calls that carry a large payload. The class
' keeps no fields; it takes credentials from UserInfos and writes only through SettingManager.
Imports LibraryIx.WebServices.ServerCheckUserReturnCode

Public Class ServerInfos

#Region " Change password "

    Public Shared Function ChangePasswordServer(ByVal oldPassword As String, ByVal newPassword As String, ByRef message As String) As Boolean
        Try
            Dim result As LibraryIx.WebServices.ServerCheckUserReturnCode

            ' Success depends only on ServerCheckUser called with the stored local credentials and
            ' an empty payload string.
            result = LibraryIx.WebServices.ServerCheckUser(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword, "")
            ' Only Ok returns True, and it clears the message. Access failure and the username
            ' error each get their own decoded message, and every other code falls to a generic
            ' one.
            Select Case result
                Case LibraryIx.WebServices.ServerCheckUserReturnCode.Ok
                    message = ""
                    Return True

                Case LibraryIx.WebServices.ServerCheckUserReturnCode.WebserviceAccessFailed
                    message = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAJwBhAGMAYwDpAGQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgAuACAAVgBlAHUAaQBsAGwAZQB6ACAAdgDpAHIAaQBmAGkAZQByACAAbABhACAAYwBvAG4AbgBlAHgAaQBvAG4AIADgACAAaQBuAHQAZQByAG4AZQB0AA==")
                    Return False

                Case LibraryIx.WebServices.ServerCheckUserReturnCode.ServerErrorCheckUsername
                    message = StringHelpers.StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAbwB1ACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIABpAG4AYwBvAHIAcgBlAGMAdAA=")
                    Return False

                Case Else
                    message = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHMAZQAgAGMAbwBuAG4AZQBjAHQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgA=")
                    Return False

            End Select

        Catch ex As Exception
            ' An exception from the credential lookup or the call becomes False with its own
            ' decoded message instead of propagating, so callers only need to check the return
            ' value and message.
            message = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHQAZQBzAHQAZQByACAAbABhACAAYwBvAG4AbgBlAHgAaQBvAG4AIABhAHYAZQBjACAAbABlACAAcwBlAHIAdgBlAHUAcgA=")
            Return False
        End Try
    End Function

#End Region

#Region " Test connection "

    Public Shared Function TestServerConnection(ByRef message As String) As Boolean

        Try
            Dim result As LibraryIx.WebServices.ServerCheckUserReturnCode

            ' The check uses the stored credentials and no payload, so it measures reachability
            ' and login together rather than transfer speed.
            result = LibraryIx.WebServices.ServerCheckUser(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword, "")
            Select Case result
                Case LibraryIx.WebServices.ServerCheckUserReturnCode.Ok
                    message = ""
                    Return True

                Case LibraryIx.WebServices.ServerCheckUserReturnCode.WebserviceAccessFailed
                    message = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAJwBhAGMAYwDpAGQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgAuACAAVgBlAHUAaQBsAGwAZQB6ACAAdgDpAHIAaQBmAGkAZQByACAAbABhACAAYwBvAG4AbgBlAHgAaQBvAG4AIADgACAAaQBuAHQAZQByAG4AZQB0AA==")
                    Return False

                Case LibraryIx.WebServices.ServerCheckUserReturnCode.ServerErrorCheckUsername
                    message = StringHelpers.StringDecoder.DecodeBase64Unicode("TgBvAG0AIABkACcAdQB0AGkAbABpAHMAYQB0AGUAdQByACAAbwB1ACAAbQBvAHQAIABkAGUAIABwAGEAcwBzAGUAIABpAG4AYwBvAHIAcgBlAGMAdAA=")
                    Return False

                Case Else
                    message = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHMAZQAgAGMAbwBuAG4AZQBjAHQAZQByACAAYQB1ACAAcwBlAHIAdgBlAHUAcgA=")
                    Return False

            End Select

        Catch ex As Exception
            message = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHQAZQBzAHQAZQByACAAbABhACAAYwBvAG4AbgBlAHgAaQBvAG4AIABhAHYAZQBjACAAbABlACAAcwBlAHIAdgBlAHUAcgA=")
            Return False
        End Try

    End Function
#End Region

#Region " Computer info "

    Public Shared Function GetComputerInfo() As Boolean

        Try
            Dim computerInfo As LibraryIx.webservice.ServerGetComputerInfo.ComputerInfo = LibraryIx.WebServices.ServerGetComputerInfo(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword)
            ' A Nothing result does not count as failure: the stored settings keep their earlier
            ' values and the method still returns True. Only an exception returns False.
            If (Not computerInfo Is Nothing) Then
                ' Each value goes under its own decoded setting key. quota and totalFileVolume are
                ' converted with CStr, while expirationDate is passed as is.
                LibraryIx.SettingManager.SetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAUQB1AG8AdABhAA=="), CStr(computerInfo.quota))
                LibraryIx.SettingManager.SetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIARQB4AHAAaQByAGEAdABpAG8AbgBEAGEAdABlAA=="), computerInfo.expirationDate)
                LibraryIx.SettingManager.SetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIAVABvAHQAYQBsAEYAaQBsAGUAVgBvAGwAdQBtAGUA"), CStr(computerInfo.totalFileVolume))
            End If
            Return True

        Catch ex As Exception
            ' Failures are logged with a decoded level and message rather than returned to the
            ' caller, who sees only False.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RwBlAHQAQwBvAG0AcAB1AHQAZQByAEkAbgBmAG8AIAA6ACAASQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAHIA6QBjAHUAcADpAHIAZQByACAAbABlAHMAIABpAG4AZgBvAHIAbQBhAHQAaQBvAG4AcwAgAGQAdQAgAHMAZQByAHYAZQB1AHIA"))
            Return False

        End Try
    End Function

#End Region

#Region " Upload speed "

    Public Shared Function TestUploadSpeed(ByRef uploadSpeed As Double) As Boolean

        Dim message As String = ""
        ' bufferSize is both the number of decoded pieces appended to data and the numerator of
        ' the speed, so the result counts pieces per second, not bytes.
        Dim bufferSize As Integer = 10240
        Dim data As String = ""
        For i As Integer = 1 To bufferSize
            data &= StringHelpers.StringDecoder.DecodeBase64Unicode("WAA=")
        Next
        Dim serverResponse As LibraryIx.WebServices.ServerCheckUserReturnCode
        Dim delays As Double
        Dim t1 As DateTime = DateTime.Now
        Dim t2 As DateTime = DateTime.Now
        ' All timed rounds send the same payload, built once before the loop, so building the
        ' string adds nothing to the measured delays.
        Dim testCount As Integer = 3

        ' Each round times one check call. The first non-Ok reply ends the loop and leaves
        ' serverResponse non-Ok, so the method returns False and leaves uploadSpeed unset.
        For i As Integer = 1 To testCount

            t1 = DateTime.Now
            serverResponse = LibraryIx.WebServices.ServerCheckUser(LibraryIx.UserInfos.GetLocalUsername, LibraryIx.UserInfos.GetLocalPassword, data)
            If (serverResponse = LibraryIx.WebServices.ServerCheckUserReturnCode.Ok) Then
                t2 = DateTime.Now
                delays += (t2 - t1).TotalSeconds
            Else
                Exit For
            End If
        Next

        If (serverResponse = LibraryIx.WebServices.ServerCheckUserReturnCode.Ok) Then
            ' bufferSize is divided by the average seconds per round. For example, 1.5 s in total
            ' over 3 rounds averages 0.5 s, so uploadSpeed = 10240 / 0.5 = 20480.
            uploadSpeed = bufferSize / (delays / testCount)
            Return True
        End If

        Return False

    End Function

#End Region

End Class
