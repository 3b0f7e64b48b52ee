Imports System.IO
Imports System.Text

Public Class Utilities


    ''' <summary>
    ''' A new LogManager is made on every call. The function has no declared return type, so it
    ''' returns AddLogEntry's result as an Object.
    ''' </summary>
    Public Shared Function Log(ByVal type As String, ByVal message As String)
        Dim manager As New LogManager
        Return manager.AddLogEntry(type, message)
    End Function

    'Converts an array of bytes to string. No encoding protocol is used. For exmaple, if you read a txt file, then convert
    'it to string using byte2string, this function shall give you the exact content of the file (do not use any encoding protocol. If you have problems with special characters 
    ' (e.g. ç, em... when dealing with Portuguese or French texts), then use  unicodeByte2String() instead)
    Public Shared Function byte2string(ByVal input() As Byte) As String
        Try
            ' Each byte becomes one character through Chr, so an empty array gives "". Any
            ' exception, such as a null array, gives Nothing.
            byte2string = ""
            For i As Integer = 0 To input.Length - 1
                byte2string = byte2string & Chr(input(i))
            Next
        Catch ex As Exception

            Return Nothing
        End Try
    End Function

    'Converts a string to an array of bytes. No encoding protocol is used. For exmaple, if you read a txt file, then convert
    'it to an array of bytes using string2byte, given that you write the bytes to a file, you shall get the same file.
    'Instead if you get the bytes by other means (e.g. from a web service) ou have to check the encoding type in order to convert them correctly 
    'to an string. See webservice byte2String for examples of different encoding protocols.
    Public Shared Function string2byte(ByVal input As String) As Byte()
        Try
            ' The result is assigned before the loop and filled in place, so a completed loop
            ' returns one byte per character.
            Dim bytes As Byte() = New Byte(input.Length() - 1) {}
            string2byte = bytes
            For i As Integer = 0 To input.Length() - 1
                ' If Asc returns a value above 255, it does not fit in a Byte. The conversion
                ' throws and the function returns Nothing.
                bytes(i) = Asc(input(i))
            Next
        Catch ex As Exception

            Return Nothing
        End Try
    End Function

    Public Shared Function hex2byte(ByVal inputString As String) As Byte()
        Dim hex1 As Integer
        Dim hex2 As Integer


        Dim test As Double = inputString.Length / 2
        ' An odd-length string cannot form whole pairs, so it returns Nothing.
        If Int(test) * 2 <> inputString.Length Then
            Return Nothing
        End If

        Dim alphabet As String = StringHelpers.StringDecoder.DecodeBase64Unicode("MAAxADIAMwA0ADUANgA3ADgAOQBBAEIAQwBEAEUARgA=")
        Dim output(inputString.Length / 2 - 1) As Byte
        Dim countCharacters As Integer = 0

        While countCharacters < inputString.Length

            hex1 = alphabet.IndexOf(inputString(countCharacters))
            hex2 = alphabet.IndexOf(inputString(countCharacters + 1))

            ' Any character not in the alphabet makes the whole conversion return Nothing, not a
            ' partial array.
            If hex1 < 0 Or hex2 < 0 Then
                Return Nothing
            End If

            ' Each pair gives one byte, e.g. hex1 = 10 and hex2 = 3 give 10 * 16 + 3 = 163.
            output(Int(countCharacters / 2)) = hex1 * 16 + hex2
            countCharacters = countCharacters + 2
        End While


        Return output
    End Function

    Public Shared Function byte2hex(ByVal input() As Byte) As String
        Dim alphabet = StringHelpers.StringDecoder.DecodeBase64Unicode("MAAxADIAMwA0ADUANgA3ADgAOQBBAEIAQwBEAEUARgA=")
        Dim masterByteHigh As Integer
        Dim masterByteLow As Integer
        byte2hex = ""
        For countCharacters = 0 To input.Length - 1
            ' A byte splits into two digits, e.g. 163 gives high 10 and low 163 - 160 = 3. An
            ' empty array gives "".
            masterByteHigh = Int(input(countCharacters) / 16)
            masterByteLow = input(countCharacters) - CInt((16 * masterByteHigh))


            byte2hex = byte2hex + alphabet(masterByteHigh).ToString + alphabet(masterByteLow).ToString
        Next

        Return byte2hex
    End Function

    Public Shared Function CompressFile(ByVal fileDirName As String, ByVal compressedfileDirName As String) As Boolean

        Try
            '1. Make the FileStream object of original file for reading
            Dim readFile As FileStream = New FileStream(fileDirName, FileMode.Open, FileAccess.Read, FileShare.Read)
            '2. Prepare FileStream object for saving compressed file.
            Dim compressedFile As FileStream = New FileStream(compressedfileDirName, FileMode.Create, FileAccess.Write)

            '3. Prepare non-compressed byte array.
            Dim originalBytes(readFile.Length - 1) As Byte
            ' The whole file is read in one Read call, and only readBytes bytes are compressed.
            Dim readBytes As Integer = readFile.Read(originalBytes, 0, originalBytes.Length)

            '4. Prepare GZipStream for compressing.
            Dim gZipStream As System.IO.Compression.GZipStream = New System.IO.Compression.GZipStream(compressedFile, System.IO.Compression.CompressionMode.Compress, False)

            '5. Start to compressing.
            gZipStream.Write(originalBytes, 0, readBytes)

            '6. Close the GZipStream object.
            gZipStream.Close()
            ' The GZipStream must be closed first so it writes its trailing data. It was opened
            ' without leaveOpen, so closing it also closes compressedFile.
            compressedFile.Close()
            readFile.Close()
            Return True

        Catch ex As Exception
            ' On failure the error is logged and False is returned.
            Utilities.Log(StringHelpers.StringDecoder.DecodeBase64Unicode("RABFAEIAVQBHAA=="), StringHelpers.StringDecoder.DecodeBase64Unicode("RQByAHIAZQB1AHIAIABsAG8AcgBzACAAZABlACAAbABhACAAYwBvAG0AcAByAGUAcwBzAGkAbwBuACAAZAB1ACAAZgBpAGMAaABpAGUAcgAgAA==") & fileDirName & StringHelpers.StringDecoder.DecodeBase64Unicode("IAA6ACAA") & ex.Message)
            Return False
        End Try


    End Function

    Public Shared Function DecompressFile(ByVal compressedFileDirName As String, ByVal decompressedfileDirName As String) As Boolean
        Dim buffer() As Byte
        Dim bufferSize As Integer
        Dim readCount As Integer

        Try
            '1. Make the FileStream for saving the decompressed file.

            Dim decompressedFile As FileStream = _
             New FileStream(decompressedfileDirName, _
              FileMode.Create, _
              FileAccess.Write)

            '2. Make the FileStream object for reading compressed file.
            Dim compressFile As FileStream = _
             New FileStream(compressedFileDirName, _
              FileMode.Open, _
              FileAccess.Read, _
              FileShare.Read)

            '3. Make the GZipStream for decompressing with in-memory
            '   copying
            Dim decompStream As _
                System.IO.Compression.GZipStream = _
             New System.IO.Compression.GZipStream(compressFile, _
             System.IO.Compression.CompressionMode.Decompress, _
             True)

            '4. Prepare variables for decompressing.


            '4.1 Pre-set 1Kbyte for a buffer.

            bufferSize = 1024
            ' The loop stops only after two consecutive Read calls both return 0.
            ReDim buffer(bufferSize - 1)
            Dim decompsize As Integer = 0

            '5. Start looping for decompressing.
            Do
                '5.1  We can void for 0 byte.
                readCount = decompStream.Read(buffer, 0, _
                    buffer.Length)
                If readCount = 0 Then
                    readCount = decompStream.Read(buffer, 0, _
                        buffer.Length)
                End If

                '5.2 if readCount is not 0, then we have more 
                '    byters for decompressing.
                If readCount > 0 Then
                    '5.2.1 increase the decompsize.
                    decompsize = decompsize + readCount
                    '5.2.2 write decompressed datas for the newFile.
                    decompressedFile.Write(buffer, 0, readCount)
                End If

                '5.3 After reading if readCount is 0, then
                '    we have to turn out the while loop.
            Loop While readCount <> 0

            decompStream.Close()
            decompressedFile.Close()
            ' The GZipStream was opened with leaveOpen True, so the compressed file must be closed
            ' here separately.
            compressFile.Close()
            Return True
        Catch ex As Exception
            ' Any failure returns False without logging.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The compressed flag tells the caller whether the returned array is GZip data or the input
    ''' array itself.
    ''' </summary>
    Public Shared Function XXXcompressGzip(ByVal inputData() As Byte, ByRef compressed As Boolean) As Byte()

        Try

            Dim outputStream As IO.MemoryStream = New IO.MemoryStream()
            Dim gzipStream As IO.Compression.GZipStream = _
                 New IO.Compression.GZipStream(outputStream, _
                 IO.Compression.CompressionMode.Compress, True)

            gzipStream.Write(inputData, 0, inputData.Length)
            ' Closing flushes the GZip trailer before the length is compared. leaveOpen True keeps
            ' outputStream readable.
            gzipStream.Close()

            If outputStream.Length < inputData.Length Then
                compressed = True
                Return (outputStream.ToArray)
            Else
                compressed = False
                ' When compression does not shrink the data, the same input array is returned.
                Return inputData
            End If

        Catch ex As Exception

            ' On an exception, compressed keeps the value the caller passed in.
            Return Nothing

        End Try


    End Function

    Public Shared Function XXXdecompressGzip(ByVal inputData() As Byte) As Byte()

        Try
            'Create a GZipStream object for decompression.
            Dim gzsread As IO.Compression.GZipStream
            Dim NumBytes As Integer

            Dim InMemoryCopy As IO.MemoryStream = New IO.MemoryStream(inputData)


            gzsread = New IO.Compression.GZipStream(InMemoryCopy, _
                     IO.Compression.CompressionMode.Decompress, True)


            Dim newBuffer(999) As Byte
            Dim totalBytes As Integer = 0
            Dim decompressedStream As New IO.MemoryStream
            Do
                NumBytes = gzsread.Read(newBuffer, 0, 1000)
                totalBytes = totalBytes + NumBytes
                ' The final Read returns 0, so this write adds nothing.
                decompressedStream.Write(newBuffer, 0, NumBytes)
            Loop While NumBytes <> 0

            gzsread.Close()


            Return (decompressedStream.ToArray)

        Catch ex As Exception
            ' Input that is not valid GZip data returns Nothing.
            Return Nothing
        End Try

    End Function

    'Formats a file size accordingly.
    Public Shared Function FormatFileSize(ByVal size As Double) As String
        Try
            Dim result As Double

            If size >= 1000000000 Then
                ' The thresholds are powers of 1000 but the divisors are 1024, and the value is
                ' truncated to one decimal. E.g. 1,500,000 / 1,048,576 = 1.43, which shows as 1.4.
                ' A size of 1000 shows as 0.9.
                result = ((size / 1024) / 1024 / 1024) * 10
                Return (Int(result) / 10) & StringHelpers.StringDecoder.DecodeBase64Unicode("IABHAG8A")
            ElseIf size >= 1000000 Then
                result = ((size / 1024) / 1024) * 10
                Return (Int(result) / 10) & StringHelpers.StringDecoder.DecodeBase64Unicode("IABNAG8A")
            ElseIf size >= 1000 Then
                result = (size / 1024) * 10
                Return (Int(result) / 10) & StringHelpers.StringDecoder.DecodeBase64Unicode("IABLAG8A")
            Else
                Return size & StringHelpers.StringDecoder.DecodeBase64Unicode("IABPAGMAdABlAHQAcwA=")
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'Returns a file's name (without path).
    'Exemplo: path = c:\winnt\system32\escape.hlp --> name = escape.hlp
    Public Shared Function GetFileName(ByVal fileName As String) As String
        Dim dotPos As Integer = fileName.Length - 1

        While dotPos >= 0 AndAlso fileName(dotPos) <> StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") AndAlso fileName(dotPos) <> StringHelpers.StringDecoder.DecodeBase64Unicode("LwA=")
            dotPos = dotPos - 1
        End While

        ' If no separator is found, the scan ends at -1 and the whole name is returned.
        Return fileName.Substring(dotPos + 1)
    End Function

    'Returns a file's path (without name or extension).
    'Exemplo: path = c:\winnt\system32\escape.hlp --> path = c:\winnt\system32
    Public Shared Function GetFilePath(ByVal fileName As String) As String
        Dim dotPos As Integer = fileName.Length - 1

        While fileName(dotPos) <> StringHelpers.StringDecoder.DecodeBase64Unicode("XAA=") And fileName(dotPos) <> StringHelpers.StringDecoder.DecodeBase64Unicode("LwA=") And dotPos > 0
            dotPos = dotPos - 1
        End While

        ' The separator itself is excluded. If none is found, the result is "".
        Return fileName.Substring(0, dotPos)
    End Function


End Class
