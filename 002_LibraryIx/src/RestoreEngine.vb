Imports LibraryIx.Utilities
Imports LibraryIx.WebServices
Imports LibraryIx.SymetricEncryption
Imports LibraryIx.UserInfos
Imports System.IO
Imports System.security.cryptography

Public Class RestoreEngine


    ''' <summary>
    ''' Folder of the file to restore; it is joined with fileName and a decoded separator to build
    ''' the final path, which is overwritten by the restore.
    ''' </summary>
    Public fileDir As String = ""
    Public fileName As String = ""

    ''' <summary>
    ''' All five fields below, plus the two above, must be non-empty or non-zero, or RestoreFile
    ''' returns False without contacting the server.
    ''' </summary>
    Public serverVersionId As Long = 0
    ''' <summary>
    ''' Sent with every block request and also decoded from Base64 after the restore to give the
    ''' checksum the restored file must match.
    ''' </summary>
    Public fileVersionHash As String = ""
    ''' <summary>
    ''' Blocks are requested from 1 up to this count inclusive, so 4 means blocks 1, 2, 3 and 4.
    ''' </summary>
    Public numberOfBlocks As Integer = 0

    ''' <summary>
    ''' Only a value equal to one decoded marker triggers decompression; any other non-empty value
    ''' means the downloaded bytes are the file itself.
    ''' </summary>
    Public compression As String = ""

#Region "gui events"
    ''' <summary>
    ''' Raised once per block after it has been written, with the block's 1-based number, so a
    ''' listener can show progress against numberOfBlocks.
    ''' </summary>
    Event RestoreProgress(ByVal fileName As String, ByVal blockNumber As Integer)
#End Region

    ''' <summary>
    ''' !!!!!
    ''' Warning : You must use only computerName as user in this function
    ''' 'cause files are encrypted with this name as password. Otherwise, you WILL NOT be able to decrypt it.
    ''' </summary>
    Public Function RestoreFile(ByVal computerName As String)
        ' The function declares no return type, so the Boolean result reaches callers as an
        ' Object.
        Try

            If Me.fileDir = "" Or _
                Me.fileName = "" Or _
                Me.serverVersionId = 0 Or _
                Me.fileVersionHash = "" Or _
                Me.numberOfBlocks = 0 Or _
                Me.compression = "" Then
                Return False
            End If

            ' computerName is passed on unchanged and is only used to derive the decryption key.
            Return Me.RestoreFile_(computerName)

        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function RestoreFile_(ByVal computerName As String) As Boolean
        Try


            ' The download goes to a temporary file named after fileName with a decoded suffix,
            ' inside a folder read from an application setting, so the real file is untouched
            ' until every block has arrived.
            Dim tmpFilePath As String = SettingManager.GetApplicationSetting(StringHelpers.StringDecoder.DecodeBase64Unicode("VABlAG0AcABvAHIAYQByAHkARABpAHIA")) & StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") & Me.fileName & StringHelpers.StringDecoder.DecodeBase64Unicode("LgBnAHoA")

            Dim fs As IO.FileStream
            fs = New FileStream(tmpFilePath, FileMode.Create, FileAccess.Write, FileShare.Read)
            If Err.Number > 0 Then
                Dim msg As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA==")
                Dim msg2 As String = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBtAHAAbwBzAHMAaQBiAGwAZQAgAGQAZQAgAGMAcgDpAGUAcgAgAGwAZQAgAGYAaQBjAGgAaQBlAHIAIAA6ACAA") & tmpFilePath
                Utilities.Log(msg, msg2)
                Return False
            End If


            Dim bw As BinaryWriter = New BinaryWriter(fs)

            Dim block As LibraryIx.webservice.ServerBlockReceive.Block = Nothing

            ' Blocks are written strictly in ascending order, so the temporary file is their
            ' concatenation.
            For i As Integer = 1 To Me.numberOfBlocks

                Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("UgDpAGMAZQBwAHQAaQBvAG4AIABkAHUAIABiAGwAbwBjAGsAIAA6ACAA") & i)


                ' Each block gets up to three attempts and the loop stops at the first non-Nothing
                ' reply, so 5 blocks cost between 5 and 15 calls.
                For kk As Integer = 1 To 3
                    block = Nothing

                    ' The server is queried with the local account credentials, while decryption
                    ' below uses the computerName passphrase instead.
                    block = WebServices.ServerBlockReceive(UserInfos.GetLocalUsername, UserInfos.GetLocalPassword, Me.serverVersionId, Me.fileVersionHash, i)

                    If block Is Nothing Then

                    Else
                        Exit For

                    End If

                Next

                ' A block still missing after three attempts ends the restore, leaving the partial
                ' temporary file behind.
                If block Is Nothing Then
                    Dim msg As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA==")
                    Dim msg2 As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAcgDpAGMAZQBwAHQAaQBvAG4AIABkAHUAIABiAGwAbwBjACAAOgAgAA==") & Me.fileDir & StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") & Me.fileName & StringHelpers.StringDecoder.DecodeBase64Unicode("IAAtACAAYgBsAG8AYwAgADoAIAA=") & i
                    Utilities.Log(msg, msg2)
                    bw.Close()
                    Return False
                End If

                Dim encryption As String = block.encryption

                ' Blocks are decrypted only when their encryption tag equals a decoded marker; any
                ' other tag is taken as plain Base64 data.
                If encryption = StringHelpers.StringDecoder.DecodeBase64Unicode("UgBJAEoATgBEAA==") Then
                    'ok on decrypt 
                    Dim key As String = UserInfos.GetComputerNamePassphrase(computerName)

                    Dim data As Byte() = System.Convert.FromBase64String(block.data)

                    ' A Nothing result means the passphrase or data did not decrypt, which stops
                    ' the restore before the original file is touched.
                    Dim decrypted As Byte() = SymetricEncryption.decryptRijndaelWithPassPhrase(key, data)
                    If decrypted Is Nothing Then
                        Dim msg As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA==")
                        Dim msg2 As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZAB1ACAAZADpAGMAcgB5AHAAdABhAGcAZQAgADoAIAA=") & Me.fileDir & StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") & Me.fileName & StringHelpers.StringDecoder.DecodeBase64Unicode("IAAtACAAYgBsAG8AYwAgADoAIAA=") & i
                        Utilities.Log(msg, msg2)
                        bw.Close()
                        Return False
                    End If

                    bw.Write(decrypted)
                Else
                    bw.Write(System.Convert.FromBase64String(block.data))
                End If

                RaiseEvent RestoreProgress(Me.fileName, i)

            Next

            ' Both writer and stream are closed here because the file is reopened by name for
            ' decompression or moving next.
            bw.Close()
            fs.Close()


            'déplacer le fichier a la bonne place - remplacer l'ancien fichier

            Dim originalFileFullPath As String = Me.fileDir & StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") & Me.fileName

            If Me.compression = StringHelpers.StringDecoder.DecodeBase64Unicode("RwBaAEkAUAA=") Then

                ' Decompression writes straight to the original path; on failure the temporary
                ' file is kept.
                If Utilities.DecompressFile(tmpFilePath, originalFileFullPath) = False Then
                    Dim msg As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA==")
                    Dim msg2 As String = StringHelpers.StringDecoder.DecodeBase64Unicode("TABlACAAZgBpAGMAaABpAGUAcgAgAG4AJwBhACAAcABhAHMAIABwAHUAIADqAHQAcgBlACAAZADpAGMAbwBtAHAAcgBlAHMAcwDpAC4A")
                    Utilities.Log(msg, msg2)
                    Return False
                End If
                IO.File.Delete(tmpFilePath)

            Else

                ' The original is deleted first because File.Move throws when the destination
                ' already exists.
                IO.File.Delete(originalFileFullPath)
                IO.File.Move(tmpFilePath, originalFileFullPath)

            End If

            Dim finalFileFullPath As String = originalFileFullPath

            ' The MD5 is computed over the final file, after decompression, not over the
            ' downloaded bytes.
            fs = New FileStream(finalFileFullPath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim md5Provider As New MD5CryptoServiceProvider()
            Dim FileHash As Byte() = md5Provider.ComputeHash(fs)
            fs.Close()

            ' Both checksums are upper-cased so the comparison ignores hex letter case.
            Dim checkSum As String = Utilities.byte2hex(FileHash).ToUpper

            Dim hash As String = Me.fileVersionHash
            Dim data2 As Byte() = System.Convert.FromBase64String(hash)
            Dim receivedCheckSum As String = Utilities.byte2string(data2).ToUpper

            If checkSum <> receivedCheckSum Then


                ' A mismatching file is deleted, so the restore leaves nothing at the original
                ' path.
                IO.File.Delete(finalFileFullPath)


                Dim msg As String = StringHelpers.StringDecoder.DecodeBase64Unicode("RQBSAFIATwBSAA==")
                Dim msg2 As String = StringHelpers.StringDecoder.DecodeBase64Unicode("TABhACAAcwBpAGcAbgBhAHQAdQByAGUAIABkAHUAIABmAGkAYwBoAGkAZQByACAAbgBlACAAYwBvAHIAcgBlAHMAcABvAG4AZAAgAHAAYQBzAC4AIABFAHMAcwBhAHkAZQB6ACAA4AAgAG4AbwB1AHYAZQBhAHUAIABkAGUAIABsAGUAIAByAGUAcwB0AGEAdQByAGUAcgAuAA==")
                Utilities.Log(msg, msg2)
                Return False

            Else

                Dim msg = StringHelpers.StringDecoder.DecodeBase64Unicode("SQBOAEYATwA=")
                Dim msg2 = StringHelpers.StringDecoder.DecodeBase64Unicode("UgBlAHMAdABvAHIAYQB0AGkAbwBuACAAZAB1ACAAZgBpAGMAaABpAGUAcgAgAGUAZgBmAGUAYwB0AHUA6QBlACAAOgAgAA==") & Me.fileDir & StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") & Me.fileName
                Utilities.Log(msg, msg2)

            End If

            Return True

        Catch ex As Exception
            ' Any exception, such as a missing temporary folder or invalid Base64 block data, is
            ' reported only as False.
            Return False
        End Try
    End Function

End Class
