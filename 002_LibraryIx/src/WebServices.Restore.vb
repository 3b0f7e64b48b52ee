Partial Public Class WebServices

    ''' <summary>
    ''' Use the proxy for this address? Builds the shared proxy from the settings the Connection tab
    ''' saves: the system's proxy when ProxyUseIEParameters is 1, else the given server, port and
    ''' credentials when ProxyNeeded is 1. An address the proxy bypasses (this machine) goes direct.
    ''' </summary>
    Public Shared Function NeedsProxy(ByVal url As String) As Boolean
        ' SharedProxy is cleared and rebuilt from the settings on every call. If a setting was
        ' turned off since the last call, no old proxy is left behind. The wrappers read
        ' SharedProxy only after this returns True, so NeedsProxy has to run right before
        ' service.Proxy is assigned.
        SharedProxy = Nothing
        ' The check needs the exact text "1". Any other value, including Nothing (which VB
        ' compares as an empty string), moves on to the manual branch. When both settings are "1",
        ' this branch wins and the manual server settings are never read.
        If SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFUAcwBlAEkARQBQAGEAcgBhAG0AZQB0AGUAcgBzAA==")) = "1" Then
            ' GetSystemWebProxy returns the proxy set in the current user's system internet
            ' settings, including any automatic configuration those settings name.
            SharedProxy = System.Net.WebRequest.GetSystemWebProxy()
            ' DefaultCredentials are those of the account the process runs under. A system proxy
            ' that asks for authentication therefore gets the logged-on user without any stored
            ' password.
            SharedProxy.Credentials = System.Net.CredentialCache.DefaultCredentials
        ElseIf SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AE4AZQBlAGQAZQBkAA==")) = "1" Then
            ' The port is stored as a Double and narrowed with CInt, which rounds half to even:
            ' 8080.0 becomes 8080 and 8080.5 becomes 8080. NeedsProxy has no Try of its own.
            ' Anything that throws while building the proxy lands in the calling wrapper's Catch
            ' and is reported there as an access failure.
            SharedProxy = New System.Net.WebProxy(SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFMAZQByAHYAZQByAA==")), CInt(SettingManager.GetApplicationSettingDbl(StringHelpers.StringDecoder.DecodeBase64Unicode("UAByAG8AeAB5AFAAbwByAHQA"))))
            ' Credentials are attached only when a username is stored. With an empty username the
            ' manual proxy has no credentials set, and the stored password and domain are not
            ' read.
            If SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UAUkQF2RqJO2UHKAdtCaRIPAyaJrZX3AHZD=")) <> "" Then
                ' The username setting is read a second time here rather than reusing the value
                ' tested on the line above. Both reads come from the same setting, and the order
                ' of the three arguments is user, password, domain.
                SharedProxy.Credentials = New System.Net.NetworkCredential(SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UAUkQF2RqJO2UHKAdtCaRIPAyaJrZX3AHZD=")), SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UARjIM4NmMD8SHRVKDFiVIBHSpHbVWGQXAJ=")), SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("UAAqIH3DqXP8UUJMqpDrVJLDlIJtTS==")))
            End If
        End If
        ' AndAlso skips IsBypassed when no proxy was built. If the proxy bypasses this address,
        ' the result is False and the wrapper leaves service.Proxy as the service object set it.
        ' New Uri throws on a malformed address, and that exception also reaches the caller's
        ' Catch.
        Return SharedProxy IsNot Nothing AndAlso Not SharedProxy.IsBypassed(New Uri(url))
    End Function

    ''' <summary>
    ''' data travels with the check: the speed test times its upload.
    ''' </summary>
    Public Shared Function ServerCheckUser(ByVal username As String, ByVal password As String, ByVal data As String) As ServerCheckUserReturnCode
        ' Every wrapper below follows this order: log, create a fresh service object, apply the
        ' proxy, call the service, then map the numeric answer. Any exception in the block,
        ' including one from NeedsProxy, ends in this method's Catch.
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("VgDpAHIAaQBmAGkAYwBhAHQAaQBvAG4AIABkAHUAIABjAG8AbQBwAHQAZQAgAHMAdQByACAAbABlACAAcwBlAHIAdgBlAHUAcgAuAA=="))

            ' A new service object is created on every call, and nothing is kept between calls
            ' apart from SharedProxy.
            Dim service As New webservice.ServerCheckUser.filewsdl

            ' This call is what fills SharedProxy. Reading SharedProxy without calling it first
            ' would pick up whatever the previous call left there.
            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' CInt converts the service's answer before it is matched. Only 1 counts as success
            ' and -3 is the only named error. Every other value, 0 included, becomes
            ' UndefinedServerError. data is passed through unchanged, so its length sets the size
            ' of the request.
            Select Case CInt(service.ServerCheckUser(username, password, data))
                Case 1
                    Return ServerCheckUserReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFUAcwBlAHIAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAFUAcwBlAHIAbgBhAG0AZQA="))
                    Return ServerCheckUserReturnCode.ServerErrorCheckUsername
                Case Else
                    ' The unexpected code itself is not written to the log, so the entry shows
                    ' only that the answer was neither 1 nor -3.
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFUAcwBlAHIAIABVAG4AZABlAGYAaQBuAGUAZABTAGUAcgB2AGUAcgBFAHIAcgBvAHIA"))
                    Return ServerCheckUserReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            ' This result also covers a failure of CInt on the answer. It therefore does not prove
            ' that the server could not be reached.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFUAcwBlAHIAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return ServerCheckUserReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' Unlike ServerCheckUser, this call sends the running machine's name. The answer concerns this
    ''' computer and not one chosen by the caller.
    ''' </summary>
    Public Shared Function ServerCheckUserComputer(ByVal username As String, ByVal password As String) As ServerCheckUserComputerReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("VgDpAHIAaQBmAGkAYwBhAHQAaQBvAG4AIABkAGUAIABsACcAbwByAGQAaQBuAGEAdABlAHUAcgAgAHMAdQByACAAbABlACAAcwBlAHIAdgBlAHUAcgAuAA=="))
            ' My.Computer.Name is the name of the machine running the program, so this wrapper
            ' cannot be pointed at another computer.
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerCheckUserComputer.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The mapping here is 0 to YES and 1 to NO, the reverse of the other wrappers, where 1
            ' means Ok. Callers should compare against the returned enum and never reuse the raw
            ' number as a success flag.
            Select Case CInt(service.ServerCheckUserComputer(username, password, computerName))
                Case 0
                    Return ServerCheckUserComputerReturnCode.YES
                Case 1
                    Return ServerCheckUserComputerReturnCode.NO
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBVAHMAZQByAG4AYQBtAGUA"))
                    Return ServerCheckUserComputerReturnCode.ServerErrorCheckUsername
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAVQBuAGQAZQBmAGkAbgBlAGQAUwBlAHIAdgBlAHIARQByAHIAbwByAA=="))
                    ' Any answer other than 0, 1 or -3 ends here, and the log does not record
                    ' which value it was.
                    Return ServerCheckUserComputerReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFUAcwBlAHIAQwBvAG0AcAB1AHQAZQByACAAVwBlAGIAcwBlAHIAdgBpAGMAZQBBAGMAYwBlAHMAcwBGAGEAaQBsAGUAZAA="))
            ' Transport errors and conversion errors both end here, so an unreachable server
            ' cannot be told apart from an answer that CInt could not convert.
            Return ServerCheckUserComputerReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' Nothing when the server cannot be reached.
    ''' </summary>
    Public Shared Function ServerGetComputerInfo(ByVal username As String, ByVal password As String) As webservice.ServerGetComputerInfo.ComputerInfo
        ' No return codes are mapped here. The service's object is passed back as is, and any
        ' exception is logged and turned into Nothing, so callers must test for Nothing before
        ' using the result.
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("TABlAGMAdAB1AHIAZQAgAGQAZQBzACAAaQBuAGYAbwByAG0AYQB0AGkAbwBuAHMAIABkAGUAIABsACcAbwByAGQAaQBuAGEAdABlAHUAcgAgAHMAdQByACAAbABlACAAcwBlAHIAdgBlAHUAcgAuAA=="))
            ' The information requested is for the local machine, because My.Computer.Name is sent
            ' rather than a parameter.
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerGetComputerInfo.getcomputerinfowsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            Return service.ServerGetComputerInfo(username, password, computerName)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARwBlAHQAQwBvAG0AcAB1AHQAZQByAEkAbgBmAG8AIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            ' Nothing is the only failure signal, and the caller receives no reason for it.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The service's array is returned unchanged. A failed call gives Nothing rather than an empty
    ''' array, so a For Each over the result throws unless the caller checks it first.
    ''' </summary>
    Public Shared Function ServerListComputer(ByVal username As String, ByVal password As String) As webservice.ServerListComputer.Computer()
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("TABpAHMAdABlACAAZABlAHMAIABvAHIAZABpAG4AYQB0AGUAdQByAHMAIABkAHUAIABjAG8AbQBwAHQAZQAuAA=="))

            Dim service As New webservice.ServerListComputer.restorewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' Only the credentials are sent, with no computer name, unlike the directory and file
            ' listings below.
            Return service.ServerListComputer(username, password)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIATABpAHMAdABDAG8AbQBwAHUAdABlAHIAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' computerName comes from the caller. Any machine name the caller supplies can be listed, not
    ''' only this one. Concatenating a Nothing name adds nothing to the log text.
    ''' </summary>
    Public Shared Function ServerListDir(ByVal username As String, ByVal password As String, ByVal computerName As String) As webservice.ServerListDir.Directory()
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("TABpAHMAdABlACAAZABlAHMAIAByAOkAcABlAHIAdABvAGkAcgBlAHMAIABkAGUAIABsACcAbwByAGQAaQBuAGEAdABlAHUAcgAgADoAIAA=") & CStr(computerName))

            Dim service As New webservice.ServerListDir.restorewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' As with the other listing calls, the array is returned unchanged and failure is
            ' shown only by Nothing.
            Return service.ServerListDir(username, password, computerName)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIATABpAHMAdABEAGkAcgAgAFcAZQBiAHMAZQByAHYAaQBjAGUAQQBjAGMAZQBzAHMARgBhAGkAbABlAGQA"))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The computer name again comes from the caller, and dirId selects the directory on the
    ''' server. The log records only the id.
    ''' </summary>
    Public Shared Function ServerListFiles(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal dirId As Long) As webservice.ServerListFiles.File()
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("TABpAHMAdABlACAAZABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABkAHUAIAByAOkAcABlAHIAdABvAGkAcgBlACAAOgAgAA==") & CStr(dirId))

            Dim service As New webservice.ServerListFiles.listfileswsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The result reaches the caller untouched, so the caller decides the order and any
            ' filtering of the files.
            Return service.ServerListFiles(username, password, computerName, dirId)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIATABpAHMAdABGAGkAbABlAHMAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' PopulateServerList passes this result straight into For Each. A Nothing result throws there,
    ''' its Catch shows the status text and it returns False. The list view is left with rebuilt
    ''' columns and no rows.
    ''' </summary>
    Public Shared Function ServerListVersions(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal fileId As Long) As webservice.ServerListVersions.Version()
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("TABpAHMAdABlACAAZABlAHMAIAB2AGUAcgBzAGkAbwBuAHMAIABkAHUAIABmAGkAYwBoAGkAZQByACAAOgAgAA==") & CStr(fileId))

            Dim service As New webservice.ServerListVersions.listversionsswsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The array keeps the order the service sends. PopulateServerList calls lv.Sort()
            ' after adding the rows.
            Return service.ServerListVersions(username, password, computerName, fileId)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIATABpAHMAdABWAGUAcgBzAGkAbwBuAHMAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            ' Any failure, including in NeedsProxy, produces Nothing here. That Nothing in turn
            ' makes PopulateServerList report a load error.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The parameters come in as versionId then fileHashCode, but the service receives fileHashCode
    ''' before versionId. Any edit to either signature must keep that swap in step.
    ''' </summary>
    Public Shared Function ServerBlockReceive(ByVal username As String, ByVal password As String, ByVal versionId As Long, ByVal fileHashCode As String, ByVal blockNumber As Integer) As webservice.ServerBlockReceive.Block
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UgDpAGMAZQBwAHQAaQBvAG4AIABkAHUAIABiAGwAbwBjACAAOgAgAA==") & CStr(blockNumber))
            ' Here the local machine's name is sent. The listing calls above take the computer
            ' name from their caller instead.
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerBlockReceive.blockwsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The block object is returned as the service built it. No code mapping happens here,
            ' and Nothing means the call failed.
            Return service.ServerBlockReceive(username, password, computerName, fileHashCode, versionId, blockNumber)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFIAZQBjAGUAaQB2AGUAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            ' A missing block and an unreachable server both give Nothing, and only the log
            ' separates them.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Negative codes are defined per service. Here -30 means a wrong passphrase, while
    ''' ServerDeleteDir maps -30 to a directory that still holds folders, so the codes cannot be
    ''' shared between wrappers.
    ''' </summary>
    Public Shared Function ServerCheckPassphrase(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String) As ServerCheckPassphraseReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("VgDpAHIAaQBmAGkAYwBhAHQAaQBvAG4AIABkAGUAIABsAGEAIABjAGwA6QAgAGQAZQAgAGMAcgB5AHAAdABhAGcAZQAgADoAIAA=") & CStr(computerName))

            Dim service As New webservice.ServerCheckPassphrase.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' Five answers are mapped: 1, -3, -2, -30 and -31. Anything else, 0 included, is
            ' logged as undefined.
            Select Case CInt(service.ServerCheckPassphrase(username, password, computerName, encryptedComputerName))
                Case 1
                    Return ServerCheckPassphraseReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFAAYQBzAHMAcABoAHIAYQBzAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAFUAcwBlAHIAbgBhAG0AZQA="))
                    Return ServerCheckPassphraseReturnCode.ServerErrorCheckUsername
                Case -2
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFAAYQBzAHMAcABoAHIAYQBzAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAEMAbwBtAHAAdQB0AGUAcgA="))
                    Return ServerCheckPassphraseReturnCode.ServerErrorCheckComputer
                Case -30
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFAAYQBzAHMAcABoAHIAYQBzAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAVwByAG8AbgBnAFAAYQBzAHMAcABoAHIAYQBzAGUA"))
                    Return ServerCheckPassphraseReturnCode.ServerErrorWrongPassphrase
                Case -31
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFAAYQBzAHMAcABoAHIAYQBzAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIATgBvAFAAYQBzAHMAcABoAHIAYQBzAGUA"))
                    Return ServerCheckPassphraseReturnCode.ServerErrorNoPassphrase
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFAAYQBzAHMAcABoAHIAYQBzAGUAIABVAG4AZABlAGYAaQBuAGUAZABTAGUAcgB2AGUAcgBFAHIAcgBvAHIA"))
                    Return ServerCheckPassphraseReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQwBoAGUAYwBrAFAAYQBzAHMAcABoAHIAYQBzAGUAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return ServerCheckPassphraseReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' This takes the same four arguments as ServerCheckPassphrase but names only -3 and -2. A -30
    ''' or -31 answer, which the check call knows, becomes UndefinedServerError here.
    ''' </summary>
    Public Shared Function ServerRegisterPassphrase(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal encryptedComputerName As String) As ServerRegisterPassphraseReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQBuAHIAZQBnAGkAcwB0AHIAZQBtAGUAbgB0ACAAZABlACAAbABhACAAYwBsAOkAIABkAGUAIABjAHIAeQBwAHQAYQBnAGUAIAA6ACAA") & CStr(computerName))

            Dim service As New webservice.ServerRegisterPassphrase.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' Only exactly 1 is Ok, so a positive answer other than 1 is still reported as an
            ' undefined error.
            Select Case CInt(service.ServerRegisterPassphrase(username, password, computerName, encryptedComputerName))
                Case 1
                    Return ServerRegisterPassphraseReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFAAYQBzAHMAcABoAHIAYQBzAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAFUAcwBlAHIAbgBhAG0AZQA="))
                    Return ServerRegisterPassphraseReturnCode.ServerErrorCheckUsername
                Case -2
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFAAYQBzAHMAcABoAHIAYQBzAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAEMAbwBtAHAAdQB0AGUAcgA="))
                    Return ServerRegisterPassphraseReturnCode.ServerErrorCheckComputer
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFAAYQBzAHMAcABoAHIAYQBzAGUAIABVAG4AZABlAGYAaQBuAGUAZABTAGUAcgB2AGUAcgBFAHIAcgBvAHIA"))
                    Return ServerRegisterPassphraseReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUgBlAGcAaQBzAHQAZQByAFAAYQBzAHMAcABoAHIAYQBzAGUAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return ServerRegisterPassphraseReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' dirName travels with dirId, but only the id is logged. The machine name sent is the local
    ''' one.
    ''' </summary>
    Public Shared Function ServerDeleteDir(ByVal username As String, ByVal password As String, ByVal dirId As Long, ByVal dirName As String) As ServerDeleteDirReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGUAcwBzAGkAbwBuACAAZAB1ACAAcgDpAHAAZQByAHQAbwBpAHIAZQAgADoAIAA=") & CStr(dirId))
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerDeleteDir.dirwsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' Two refusals come back as separate codes: -30 when the directory still holds folders
            ' and -40 when it still holds files.
            Select Case CInt(service.ServerDeleteDir(username, password, computerName, dirId, dirName))
                Case 1
                    Return ServerDeleteDirReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARABpAHIAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAFUAcwBlAHIAbgBhAG0AZQA="))
                    Return ServerDeleteDirReturnCode.ServerErrorCheckUsername
                Case -30
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARABpAHIAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIARABpAHIASABhAHMARgBvAGwAZABlAHIAcwA="))
                    Return ServerDeleteDirReturnCode.ServerErrorDirHasFolders
                Case -40
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARABpAHIAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIARABpAHIASABhAHMARgBpAGwAZQBzAA=="))
                    Return ServerDeleteDirReturnCode.ServerErrorDirHasFiles
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARABpAHIAIABVAG4AZABlAGYAaQBuAGUAZABTAGUAcgB2AGUAcgBFAHIAcgBvAHIA"))
                    Return ServerDeleteDirReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARABpAHIAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            ' As in the other wrappers, every exception in the Try becomes this one code.
            Return ServerDeleteDirReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' Keeps the newest versionsToKeep versions of the file. True only when the server answers 1.
    ''' </summary>
    Public Shared Function ServerPurgeFile(ByVal username As String, ByVal password As String, ByVal fileId As Long, ByVal fileName As String, ByVal versionsToKeep As Integer) As Boolean
        ' Every failure collapses into False, so a refused purge and an unreachable server differ
        ' only in the log entry. versionsToKeep is not checked here, and zero or a negative count
        ' is sent as given.
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UAB1AHIAZwBlACAAZAB1ACAAZgBpAGMAaABpAGUAcgAgADoAIAA=") & CStr(fileId))
            Dim computerName As String = My.Computer.Name

            Dim service As New webservice.ServerPurgeFile.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' Only an answer of exactly 1 returns True. Any other number falls through to the
            ' undefined-error entry below.
            If CInt(service.ServerPurgeFile(username, password, computerName, fileId, fileName, versionsToKeep)) = 1 Then
                Return True
            End If
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAB1AHIAZwBlAEYAaQBsAGUAIABVAG4AZABlAGYAaQBuAGUAZABTAGUAcgB2AGUAcgBFAHIAcgBvAHIA"))
            Return False
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAB1AHIAZwBlAEYAaQBsAGUAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The computer name comes from the caller. The deleted-file array is returned unchanged, or
    ''' Nothing on failure.
    ''' </summary>
    Public Shared Function ServerListDeletedFiles(ByVal username As String, ByVal password As String, ByVal computerName As String) As webservice.ServerListDeletedFiles.DeletedFile()
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("TABpAHMAdABlACAAZABlAHMAIABmAGkAYwBoAGkAZQByAHMAIABkAGUAIABsAGEAIABjAG8AcgBiAGUAaQBsAGwAZQAgADoAIAA=") & CStr(computerName))

            Dim service As New webservice.ServerListDeletedFiles.ListDeletedFileswsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' No codes are checked here. An empty array and Nothing reach the caller as two
            ' different results.
            Return service.ServerListDeletedFiles(username, password, computerName)
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIATABpAHMAdABEAGUAbABlAHQAZQBkAEYAaQBsAGUAcwAgAFcAZQBiAHMAZQByAHYAaQBjAGUAQQBjAGMAZQBzAHMARgBhAGkAbABlAGQA"))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' This reduces the answer to a Boolean just as ServerPurgeFile does, so the exact server code
    ''' is lost to the caller.
    ''' </summary>
    Public Shared Function ServerEraseDeletedFiles(ByVal username As String, ByVal password As String, ByVal computerName As String) As Boolean
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQBmAGYAYQBjAGUAbQBlAG4AdAAgAGQAZQBzACAAZgBpAGMAaABpAGUAcgBzACAAZABlACAAbABhACAAYwBvAHIAYgBlAGkAbABsAGUALgA="))
            Dim service As New webservice.ServerEraseDeletedFiles.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' True only for 1. Any other answer is logged and gives False, the same result as an
            ' exception.
            If CInt(service.ServerEraseDeletedFiles(username, password, computerName)) = 1 Then
                Return True
            End If
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARQByAGEAcwBlAEQAZQBsAGUAdABlAGQARgBpAGwAZQBzACAAVQBuAGQAZQBmAGkAbgBlAGQAUwBlAHIAdgBlAHIARQByAHIAbwByAA=="))
            Return False
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARQByAGEAcwBlAEQAZQBsAGUAdABlAGQARgBpAGwAZQBzACAAVwBlAGIAcwBlAHIAdgBpAGMAZQBBAGMAYwBlAHMAcwBGAGEAaQBsAGUAZAA="))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' computerName comes from the caller here, whereas ServerDeleteDir always sends the local
    ''' machine's name.
    ''' </summary>
    Public Shared Function ServerDeleteFile(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal fileId As Long, ByVal fileName As String) As ServerDeleteFileReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UwB1AHAAcAByAGUAcwBzAGkAbwBuACAAZAB1ACAAZgBpAGMAaABpAGUAcgAgADoAIAA=") & CStr(fileId))

            Dim service As New webservice.ServerDeleteFile.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' -20 means a protected file. ServerProtectFile uses -21 for a deleted file, so the
            ' pair keeps separate codes for each blocking state.
            Select Case CInt(service.ServerDeleteFile(username, password, computerName, fileId, fileName))
                Case 1
                    Return ServerDeleteFileReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARgBpAGwAZQAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAVQBzAGUAcgBuAGEAbQBlAA=="))
                    Return ServerDeleteFileReturnCode.ServerErrorCheckUsername
                Case -10
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARgBpAGwAZQAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsARgBpAGwAZQBFAHgAaQBzAHQA"))
                    Return ServerDeleteFileReturnCode.ServerErrorCheckFileExist
                Case -20
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARgBpAGwAZQAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBGAGkAbABlAFAAcgBvAHQAZQBjAHQAZQBkAA=="))
                    Return ServerDeleteFileReturnCode.ServerErrorFileProtected
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARgBpAGwAZQAgAFUAbgBkAGUAZgBpAG4AZQBkAFMAZQByAHYAZQByAEUAcgByAG8AcgA="))
                    Return ServerDeleteFileReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIARABlAGwAZQB0AGUARgBpAGwAZQAgAFcAZQBiAHMAZQByAHYAaQBjAGUAQQBjAGMAZQBzAHMARgBhAGkAbABlAGQA"))
            Return ServerDeleteFileReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' The same 1, -3 and -10 codes are mapped as in ServerDeleteFile, but there is no
    ''' protected-file case. A -20 answer here would become UndefinedServerError.
    ''' </summary>
    Public Shared Function ServerUndeleteFile(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal fileId As Long, ByVal fileName As String) As ServerUndeleteFileReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UgBlAHMAdABhAHUAcgBhAHQAaQBvAG4AIABkAHUAIABmAGkAYwBoAGkAZQByACAAcwB1AHAAcAByAGkAbQDpACAAOgAgAA==") & CStr(fileId))

            Dim service As New webservice.ServerUndeleteFile.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' fileName is sent with fileId, and only the id appears in the log entry written
            ' above.
            Select Case CInt(service.ServerUndeleteFile(username, password, computerName, fileId, fileName))
                Case 1
                    Return ServerUndeleteFileReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAGQAZQBsAGUAdABlAEYAaQBsAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAFUAcwBlAHIAbgBhAG0AZQA="))
                    Return ServerUndeleteFileReturnCode.ServerErrorCheckUsername
                Case -10
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAGQAZQBsAGUAdABlAEYAaQBsAGUAIABTAGUAcgB2AGUAcgBFAHIAcgBvAHIAQwBoAGUAYwBrAEYAaQBsAGUARQB4AGkAcwB0AA=="))
                    Return ServerUndeleteFileReturnCode.ServerErrorCheckFileExist
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAGQAZQBsAGUAdABlAEYAaQBsAGUAIABVAG4AZABlAGYAaQBuAGUAZABTAGUAcgB2AGUAcgBFAHIAcgBvAHIA"))
                    Return ServerUndeleteFileReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAGQAZQBsAGUAdABlAEYAaQBsAGUAIABXAGUAYgBzAGUAcgB2AGkAYwBlAEEAYwBjAGUAcwBzAEYAYQBpAGwAZQBkAA=="))
            Return ServerUndeleteFileReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' Besides the usual codes, this wrapper maps -21 to a file that is deleted. The file is
    ''' identified by fileId and fileName together.
    ''' </summary>
    Public Shared Function ServerProtectFile(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal fileId As Long, ByVal fileName As String) As ServerProtectFileReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UAByAG8AdABlAGMAdABpAG8AbgAgAGQAdQAgAGYAaQBjAGgAaQBlAHIAIAA6ACAA") & CStr(fileId))

            Dim service As New webservice.ServerProtectFile.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' -10 and -21 are separate results, so a caller can tell a file the server does not
            ' know from one that is marked deleted.
            Select Case CInt(service.ServerProtectFile(username, password, computerName, fileId, fileName))
                Case 1
                    Return ServerProtectFileReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAByAG8AdABlAGMAdABGAGkAbABlACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBVAHMAZQByAG4AYQBtAGUA"))
                    Return ServerProtectFileReturnCode.ServerErrorCheckUsername
                Case -10
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAByAG8AdABlAGMAdABGAGkAbABlACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBGAGkAbABlAEUAeABpAHMAdAA="))
                    Return ServerProtectFileReturnCode.ServerErrorCheckFileExist
                Case -21
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAByAG8AdABlAGMAdABGAGkAbABlACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEYAaQBsAGUARABlAGwAZQB0AGUAZAA="))
                    Return ServerProtectFileReturnCode.ServerErrorFileDeleted
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAByAG8AdABlAGMAdABGAGkAbABlACAAVQBuAGQAZQBmAGkAbgBlAGQAUwBlAHIAdgBlAHIARQByAHIAbwByAA=="))
                    Return ServerProtectFileReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAUAByAG8AdABlAGMAdABGAGkAbABlACAAVwBlAGIAcwBlAHIAdgBpAGMAZQBBAGMAYwBlAHMAcwBGAGEAaQBsAGUAZAA="))
            Return ServerProtectFileReturnCode.WebserviceAccessFailed
        End Try
    End Function

    ''' <summary>
    ''' This maps only 1, -3 and -10. A -21 answer that ServerProtectFile would name is reported
    ''' here as undefined.
    ''' </summary>
    Public Shared Function ServerUnprotectFile(ByVal username As String, ByVal password As String, ByVal computerName As String, ByVal fileId As Long, ByVal fileName As String) As ServerUnprotectFileReturnCode
        Try
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RgBpAG4AIABkAGUAIABsAGEAIABwAHIAbwB0AGUAYwB0AGkAbwBuACAAZAB1ACAAZgBpAGMAaABpAGUAcgAgADoAIAA=") & CStr(fileId))

            Dim service As New webservice.ServerUnprotectFile.filewsdl

            If NeedsProxy(service.Url.ToString) Then
                service.Proxy = SharedProxy
            End If

            ' The computer name comes from the caller, as in the other file-level calls in this
            ' class.
            Select Case CInt(service.ServerUnprotectFile(username, password, computerName, fileId, fileName))
                Case 1
                    Return ServerUnprotectFileReturnCode.Ok
                Case -3
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAHAAcgBvAHQAZQBjAHQARgBpAGwAZQAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAVQBzAGUAcgBuAGEAbQBlAA=="))
                    Return ServerUnprotectFileReturnCode.ServerErrorCheckUsername
                Case -10
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAHAAcgBvAHQAZQBjAHQARgBpAGwAZQAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsARgBpAGwAZQBFAHgAaQBzAHQA"))
                    Return ServerUnprotectFileReturnCode.ServerErrorCheckFileExist
                Case Else
                    Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAHAAcgBvAHQAZQBjAHQARgBpAGwAZQAgAFUAbgBkAGUAZgBpAG4AZQBkAFMAZQByAHYAZQByAEUAcgByAG8AcgA="))
                    ' Each Case Else in this class writes a log entry before returning, so an
                    ' unknown code leaves a trace even though its number is not recorded.
                    Return ServerUnprotectFileReturnCode.UndefinedServerError
            End Select
        Catch ex As Exception
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAVQBuAHAAcgBvAHQAZQBjAHQARgBpAGwAZQAgAFcAZQBiAHMAZQByAHYAaQBjAGUAQQBjAGMAZQBzAHMARgBhAGkAbABlAGQA"))
            Return ServerUnprotectFileReturnCode.WebserviceAccessFailed
        End Try
    End Function

End Class
