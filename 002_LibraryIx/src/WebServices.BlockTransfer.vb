' Wraps two SOAP-style web service calls that register a file block with a server and then upload
' its bytes, turning the server's integer status replies into typed return codes. Each method
' builds a fresh generated service client, applies the shared proxy when NeedsProxy asks for it,
' and sends the credentials and the local machine name with every request. Byte arrays are
' Base64-encoded before sending. Every non-success reply and every exception is logged and mapped
' to an enum value, so neither method lets an exception reach its caller. Neither method calls the
' other; the only state they share is SharedProxy.
Imports LibraryIx.Utilities

Partial Public Class WebServices

    ''' <summary>
    ''' Proxy given to both service clients whenever NeedsProxy returns True for the client's URL;
    ''' it is read here and never assigned in this class.
    ''' </summary>
    Private Shared SharedProxy As System.Net.IWebProxy


    '-------------------------------------------------------------------
    '- Webservice : ServerInitialiseBlockTransfer
    '-------------------------------------------------------------------
    Public Shared Function ServerInitialiseBlockTransfer(ByVal username As String, ByVal password As String, ByVal serverVersionId As Int64, ByVal fileVersionHashCode As Byte(), ByVal blockNumber As Integer, ByVal blockLength As Integer, ByVal hashCodeSHA512 As Byte(), ByVal hashCodeRIPEMD160 As Byte(), ByVal encryption As String, ByRef blockId As Int64) As ServerInitialiseBlockTransferReturnCode

        ' Everything, from logging through the remote call and result mapping, sits inside one
        ' Try, so any failure becomes WebserviceAccessFailed.
        Try

            ' Every Log call in this file passes the same encoded string as its first argument;
            ' the message here appends the block number and the block length as text.
            Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                StringHelpers.StringDecoder.DecodeBase64Unicode("SQBuAGkAdABpAGEAbABpAHMAZQAgAHQAcgBhAG4AcwBmAGUAcgB0ACAAYgBsAG8AYwAgADoAIAA=") & CStr(blockNumber) & StringHelpers.StringDecoder.DecodeBase64Unicode("IAAtACAAdABhAGkAbABsAGUAIAA=") & CStr(blockLength))

            ' The machine name travels with username and password on every request.
            Dim computerName As String = My.Computer.Name

            ' Create an instance of the Web Service.
            Dim service As New webservice.ServerInitialiseBlockTransfer.blockwsdl

            ' Use the proxy if needed.
            If (NeedsProxy(service.Url.ToString)) Then
                ' Without this assignment the client uses its default proxy settings.
                service.Proxy = SharedProxy
            End If

            ' Hash arrays go out as Base64 text. A Nothing array makes Convert.ToBase64String
            ' throw, and a reply outside the Integer range makes CInt throw; either lands in the
            ' Catch below.
            Dim blockIdTmp As Integer = CInt(service.ServerInitialiseBlockTransfer(username, password, computerName, serverVersionId, Convert.ToBase64String(fileVersionHashCode), blockLength, blockNumber, Convert.ToBase64String(hashCodeSHA512), Convert.ToBase64String(hashCodeRIPEMD160), encryption))
            ' Positive replies are block ids. Negative replies are status codes, and each one
            ' handled has its own enum value.
            Select Case blockIdTmp
                ' Zero does not match here and falls to Case Else, so only strictly positive
                ' values count as ids.
                Case Is > 0
                    ' blockId is written only on this path; on every other return it keeps
                    ' whatever value the caller passed in. For example, a reply of 42 sets blockId
                    ' to 42 and returns Ok.
                    blockId = blockIdTmp
                    Return ServerInitialiseBlockTransferReturnCode.Ok

                ' The Return that follows each Log means the End Select is never passed without
                ' returning.
                Case -1
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAE8AcABlAG4ARABhAHQAYQBiAGEAcwBlAA=="))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorOpenDatabase

                Case -2
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBDAG8AbQBwAHUAdABlAHIA"))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorCheckComputer

                Case -3
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBVAHMAZQByAG4AYQBtAGUA"))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorCheckUsername

                Case -10
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBWAGUAcgBzAGkAbwBuAEUAeABpAHMAdAA="))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorCheckVersionExist

                ' Two distinct server codes map to the same enum value, so the caller cannot tell
                ' -11 from -12.
                Case -11, -12
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEwAaQBuAGsAQgBsAG8AYwBrAFQAbwBWAGUAcgBzAGkAbwBuAA=="))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorLinkBlockToVersion

                Case -13
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEEAZABkAEIAbABvAGMAawA="))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorAddBlock

                Case -14
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAUwBlAHIAdgBlAHIARQByAHIAbwByAEMAaABlAGMAawBCAGwAbwBjAGsARQB4AGkAcwB0AA=="))
                    Return ServerInitialiseBlockTransferReturnCode.ServerErrorCheckBlockExist

                ' Unlike the other negative codes, this one gets its own enum value rather than a
                ' ServerError one. It is still logged, and blockId is left unset.
                Case -999
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("UwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAQgBsAG8AYwBrAEEAbAByAGUAYQBkAHkATwBuAFMAZQByAHYAZQByAA=="))
                    Return ServerInitialiseBlockTransferReturnCode.BlockAlreadyOnServer

                ' Any reply not listed above, including 0, -4 or -15, becomes
                ' UndefinedServerError.
                Case Else
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAVQBuAGQAZQBmAGkAbgBlAGQAUwBlAHIAdgBlAHIARQByAHIAbwByAA=="))
                    Return ServerInitialiseBlockTransferReturnCode.UndefinedServerError

            End Select


        Catch ex As Exception
            ' The exception object itself is not passed to Log; only a fixed encoded message is
            ' written.
            Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIASQBuAGkAdABpAGEAbABpAHMAZQBCAGwAbwBjAGsAVAByAGEAbgBzAGYAZQByACAAVwBlAGIAcwBlAHIAdgBpAGMAZQBBAGMAYwBlAHMAcwBGAGEAaQBsAGUAZAA="))
            Return ServerInitialiseBlockTransferReturnCode.WebserviceAccessFailed

        End Try


    End Function


    '-------------------------------------------------------------------
    '- Webservice : ServerBlockTransfer
    '-------------------------------------------------------------------
    Public Shared Function ServerBlockTransfer(ByVal username As String, ByVal password As String, ByVal serverBlockId As Int64, ByVal blockHashCode As Byte(), ByVal hashCodeRIPEMD160 As Byte(), ByVal compression As String, ByVal block As Byte()) As ServerBlockTransferReturnCode

        ' As in the method above, one Try covers the whole exchange, so failures return
        ' WebserviceAccessFailed instead of throwing.
        Try

            ' The message appends the server block id converted with CStr.
            Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                StringHelpers.StringDecoder.DecodeBase64Unicode("RADpAGIAdQB0ACAAZAB1ACAAdAByAGEAbgBzAGYAZQByAHQAIABkAHUAIABiAGwAbwBjAGsAIABJAEQAIAA6ACAA") & CStr(serverBlockId))

            ' The machine name is read again on each call, not cached between calls.
            Dim computerName As String = My.Computer.Name

            ' Create an instance of the Web Service.
            Dim service As New webservice.ServerBlockTransfer.blockwsdl

            ' Use the proxy if needed.
            If (NeedsProxy(service.Url.ToString)) Then
                ' This is the same shared proxy instance that the initialise call uses.
                service.Proxy = SharedProxy
            End If

            ' The block payload is Base64-encoded, which grows it by about a third: a 3000-byte
            ' block is sent as 4000 characters. A Nothing array for block or either hash throws
            ' before the request is made.
            Select Case service.ServerBlockTransfer(username,
                                                password,
                                                computerName,
                                                serverBlockId,
                                                Convert.ToBase64String(blockHashCode),
                                                Convert.ToBase64String(hashCodeRIPEMD160),
                                                compression,
                                                Convert.ToBase64String(block))

                ' Only exactly 1 counts as success here. Other positive values, such as 2, fall
                ' through to Case Else.
                Case 1
                    Return ServerBlockTransferReturnCode.Ok

                ' The codes -1, -2 and -3 use the same numbers as the initialise call and map to
                ' enum members with matching names.
                Case -1
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBPAHAAZQBuAEQAYQB0AGEAYgBhAHMAZQA="))
                    Return ServerBlockTransferReturnCode.ServerErrorOpenDatabase

                Case -2
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAQwBvAG0AcAB1AHQAZQByAA=="))
                    Return ServerBlockTransferReturnCode.ServerErrorCheckComputer

                Case -3
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAVQBzAGUAcgBuAGEAbQBlAA=="))
                    Return ServerBlockTransferReturnCode.ServerErrorCheckUsername

                ' From -10 upward, the numbers mean different things than in
                ' ServerInitialiseBlockTransfer. Here -10 maps to CheckBlockExist, whereas there
                ' it maps to CheckVersionExist.
                Case -10
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAQgBsAG8AYwBrAEUAeABpAHMAdAA="))
                    Return ServerBlockTransferReturnCode.ServerErrorCheckBlockExist

                Case -11
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAQgBsAG8AYwBrAEgAYQBzAGgAQwBvAGQAZQA="))
                    Return ServerBlockTransferReturnCode.ServerErrorCheckBlockHashCode

                Case -12
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFMAZQByAHYAZQByAEUAcgByAG8AcgBDAGgAZQBjAGsAVwByAGkAdABlAEIAbABvAGMAawA="))
                    Return ServerBlockTransferReturnCode.ServerErrorCheckWriteBlock

                ' Unlisted replies, including 0 and codes the initialise call knows such as -13 or
                ' -999, end here as UndefinedServerError.
                Case Else
                    Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                        StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFUAbgBkAGUAZgBpAG4AZQBkAFMAZQByAHYAZQByAEUAcgByAG8AcgA="))
                    Return ServerBlockTransferReturnCode.UndefinedServerError

            End Select

        Catch ex As Exception
            ' This is reached for network faults, encoding exceptions, or an exception raised by
            ' Log itself inside the Try.
            Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="),
                StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAbwByACAAUwBlAHIAdgBlAHIAQgBsAG8AYwBrAFQAcgBhAG4AcwBmAGUAcgAgAFcAZQBiAHMAZQByAHYAaQBjAGUAQQBjAGMAZQBzAHMARgBhAGkAbABlAGQA"))
            Return ServerBlockTransferReturnCode.WebserviceAccessFailed

        End Try


    End Function


End Class
