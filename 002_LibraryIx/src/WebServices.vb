' Three shared functions wrap one remote call each: registering a user account with this machine,
' registering this machine for an existing account, and changing a password. Each follows the same
' sequence. It logs an entry, reads the local computer name, and creates a fresh proxy of its own
' service type. It attaches the class-level SharedProxy when NeedsProxy says the service URL
' requires it. It then converts the integer reply into its own return-code enum. Server error
' codes and any exception come back as enum values, not as thrown exceptions, so callers branch on
' the result alone.
Partial Public Class WebServices

    ''' <summary>
    ''' Sends the username, password, email and local computer name to the combined registration
    ''' service and maps the reply to a ServerRegisterUserComputerReturnCode.
    ''' </summary>
    Public Shared Function ServerRegisterUserComputer(ByVal username As String, ByVal password As String, ByVal email As String) As ServerRegisterUserComputerReturnCode
        Try
            ' Logs a fixed encoded message before the service is contacted. Every Log call in this
            ' class passes the same encoded first argument.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("QwByAOkAYQB0AGkAbwBuACAAZAB1ACAAYwBvAG0AcAB0AGUAIABzAHUAcgAgAGwAZQAgAHMAZQByAHYAZQB1AHIALgA="))
            ' My.Computer.Name is the local machine name. It is sent with the credentials as the
            ' third service argument.
            Dim computerName As String = My.Computer.Name

            ' A new proxy object is built on each call, so setting its Proxy below affects only
            ' this request.
            Dim service As New webservice.ServerRegisterUserComputer.filewsdl

            ' NeedsProxy decides from the service URL. When it returns True, the shared proxy must
            ' be attached before the request is made, or the call goes out without it.
            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The argument order is username, password, computer name, email. If the reply can't
            ' be converted to Integer, CInt throws and the Catch returns WebserviceAccessFailed.
            Dim result As Integer = CInt(service.ServerRegisterUserComputer(username, password, computerName, email))
            ' Only 1 counts as success. Each recognised negative code logs its own message and
            ' returns a matching member. For example, -40000 gives ServerErrorUsernameAlreadyExist
            ' and -21000 gives ServerErrorBadPasswordFormat.
            Select Case result
                Case 1
                    Return ServerRegisterUserComputerReturnCode.Ok
                Case -1
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAE8AcABlAG4ARABhAHQAYQBiAGEAcwBlAA=="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorOpenDatabase
                ' The -40000 and -41000 cases report a duplicate username and a duplicate email,
                ' so a caller can tell which field to change.
                Case -40000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAFUAcwBlAHIAbgBhAG0AZQBBAGwAcgBlAGEAZAB5AEUAeABpAHMAdAA="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorUsernameAlreadyExist
                Case -41000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEUAbQBhAGkAbABBAGwAcgBlAGEAZAB5AEUAeABpAHMAdAA="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorEmailAlreadyExist
                Case -10000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAFUAcwBlAHIAbgBhAG0AZQBUAG8AbwBTAGgAbwByAHQA"))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorUsernameTooShort
                Case -11000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEIAYQBkAFUAcwBlAHIAbgBhAG0AZQBGAG8AcgBtAGEAdAA="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorBadUsernameFormat
                Case -20000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAFAAYQBzAHMAdwBvAHIAZABUAG8AbwBTAGgAbwByAHQA"))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorPasswordTooShort
                Case -21000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEIAYQBkAFAAYQBzAHMAdwBvAHIAZABGAG8AcgBtAGEAdAA="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorBadPasswordFormat
                Case -30000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEIAYQBkAEUAbQBhAGkAbABGAG8AcgBtAGEAdAA="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorBadEmailFormat
                Case -50000
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAbwB1AGwAZABOAG8AQwByAGUAYQB0AGUAVQBzAGUAcgBBAGMAYwBvAHUAbgB0AA=="))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorCouldNoCreateUserAccount
                Case -30
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAbwB1AGwAZABOAG8AdABSAGUAZwBpAHMAdABlAHIAVQBzAGUAcgBDAG8AbQBwAHUAdABlAHIA"))
                    Return ServerRegisterUserComputerReturnCode.ServerErrorCouldNotRegisterUserComputer
                ' Any other reply, such as 0, 2 or an unlisted negative code, returns
                ' UndefinedServerError. A new server code lands here until a Case is added for it.
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAVQBuAGQAZQBmAGkAbgBlAGQAUwBlAHIAdgBlAHIARQByAHIAbwByAA=="))
                    Return ServerRegisterUserComputerReturnCode.UndefinedServerError
            End Select

        Catch ex As Exception
            ' Exceptions from building the proxy, from the network call or from the conversion all
            ' end here as WebserviceAccessFailed. The exception object is not passed back to the
            ' caller.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAVwBlAGIAcwBlAHIAdgBpAGMAZQBBAGMAYwBlAHMAcwBGAGEAaQBsAGUAZAA="))
            Return ServerRegisterUserComputerReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' Registers this machine for an existing account. Only the username, password and computer
    ''' name are sent, and fewer reply codes are recognised than for the combined registration.
    ''' </summary>
    Public Shared Function ServerRegisterComputer(ByVal username As String, ByVal password As String) As ServerRegisterComputerReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQBuAHIAZQBnAGkAcwB0AHIAZQBtAGUAbgB0ACAAZAB1ACAAYwBvAG0AcAB0AGUAIABzAHUAcgAgAGwAZQAgAHMAZQByAHYAZQB1AHIALgA="))
            ' The computer name is read the same way as in the combined registration, so both
            ' calls send the same machine name.
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerRegisterComputer.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' This service takes three arguments: username, password, computer name. There is no
            ' email.
            Dim result As Integer = CInt(service.ServerRegisterComputer(username, password, computerName))
            ' Only 1, -1 and -30 are recognised here. A -30 maps to
            ' ServerErrorCouldNotRegisterComputer. Codes such as -40000 that mean something in the
            ' combined registration fall to Case Else.
            Select Case result
                Case 1
                    Return ServerRegisterComputerReturnCode.Ok
                Case -1
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAEMAbwBtAHAAdQB0AGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBPAHAAZQBuAEQAYQB0AGEAYgBhAHMAZQA="))
                    Return ServerRegisterComputerReturnCode.ServerErrorOpenDatabase
                Case -30
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAEMAbwBtAHAAdQB0AGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAG8AdQBsAGQATgBvAHQAUgBlAGcAaQBzAHQAZQByAEMAbwBtAHAAdQB0AGUAcgA="))
                    Return ServerRegisterComputerReturnCode.ServerErrorCouldNotRegisterComputer
                ' Unrecognised replies are logged and returned as UndefinedServerError, the same
                ' as in the other two functions.
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAEMAbwBtAHAAdQB0AGUAcgAgAFUAbgBkAGUAZgBpAG4AZQBkAFMAZQByAHYAZQByAEUAcgByAG8AcgA="))
                    Return ServerRegisterComputerReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            ' Any exception in the Try block is turned into WebserviceAccessFailed, keeping this
            ' function's outcomes inside its own enum.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAEMAbwBtAHAAdQB0AGUAcgAgAFcAZQBiAHMAZQByAHYAaQBjAGUAQQBjAGMAZQBzAHMARgBhAGkAbABlAGQA"))
            Return ServerRegisterComputerReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' Changes the password for an account. The current password and the computer name are sent
    ''' along with the new password.
    ''' </summary>
    Public Shared Function ServerChangePassword(ByVal username As String, ByVal password As String, ByVal newPassword As String) As ServerChangePasswordReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("QwBoAGEAbgBnAGUAbQBlAG4AdAAgAGQAdQAgAG0AbwB0ACAAZABlACAAcABhAHMAcwBlAA=="))
            ' The computer name goes with the request. The reply codes -2 and -3 separate a failed
            ' computer check from a failed username check.
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerChangePassword.filewsdl

            ' The proxy decision is the same as for the registration calls and uses the same
            ' shared proxy object.
            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The argument order is username, current password, computer name, new password. The
            ' two password strings have the same type, so swapping them would still compile.
            Dim result As Integer = CInt(service.ServerChangePassword(username, password, computerName, newPassword))
            ' Only 1 means the password was changed. The codes -1, -2, -3 and -10 each log a
            ' message and return a distinct member, so a caller can report which step failed.
            Select Case result
                Case 1
                    Return ServerChangePasswordReturnCode.Ok
                Case -1
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkACAAUwBlAHIAdgBlAHIARQByAHIAbwByAE8AcABlAG4ARABhAHQAYQBiAGEAcwBlAA=="))
                    Return ServerChangePasswordReturnCode.ServerErrorOpenDatabase
                ' -2 is mapped to a computer-check failure, separate from the username check that
                ' -3 reports.
                Case -2
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBDAG8AbQBwAHUAdABlAHIA"))
                    Return ServerChangePasswordReturnCode.ServerErrorCheckComputer
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBVAHMAZQByAG4AYQBtAGUA"))
                    Return ServerChangePasswordReturnCode.ServerErrorCheckUsername
                ' -10 maps to ServerErrorChangePassword and is kept apart from the check failures
                ' above.
                Case -10
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABhAG4AZwBlAFAAYQBzAHMAdwBvAHIAZAA="))
                    Return ServerChangePasswordReturnCode.ServerErrorChangePassword
                ' Any other reply, such as 0 or the -30 used by the registration services, returns
                ' UndefinedServerError.
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkACAAVQBuAGQAZQBmAGkAbgBlAGQAUwBlAHIAdgBlAHIARQByAHIAbwByAA=="))
                    Return ServerChangePasswordReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            ' Transport failures, proxy errors and a reply that can't be converted all return
            ' WebserviceAccessFailed instead of throwing.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGEAbgBnAGUAUABhAHMAcwB3AG8AcgBkACAAVwBlAGIAcwBlAHIAdgBpAGMAZQBBAGMAYwBlAHMAcwBGAGEAaQBsAGUAZAA="))
            Return ServerChangePasswordReturnCode.WebserviceAccessFailed
        End Try
    End Function

End Class
