' Holds shared string helpers, chiefly one that decodes Base64 text into UTF-16 strings for the
' messages other modules show.
Namespace StringHelpers
    Friend Class StringDecoder

        Friend Shared Sub ApplyFlag(ByVal flag As Boolean)

        End Sub

        Friend Shared Function InvertCharacters(ByVal text As String) As String
            Dim result As String = ""
            Dim index As Integer
            Dim inverted As String
            For index = 0 To text.Length - 1
                ' Keeps only the low byte of each character and subtracts it from 255, so "A" (65)
                ' becomes character 190 and any higher byte is lost.
                result = result & ChrW(255 - (AscW(text(index)) And &HFF))
            Next
            inverted = result
            Return inverted
        End Function

        Friend Shared Function DecodeBase64Unicode(ByVal encoded As String) As String
            ' Invalid Base64 throws FormatException. The bytes are then read as little-endian
            ' UTF-16.
            Dim bytes As Byte() = Convert.FromBase64String(encoded)
            Dim decoded As String = Text.Encoding.Unicode.GetString(bytes, 0, bytes.Length)
            Return decoded
        End Function

        Friend Shared Function GetDefaultCode() As Integer
            Return 0
        End Function

        Friend Shared Function GetNullValue() As Object
            Return Nothing
        End Function

        Friend Shared Sub Placeholder()

        End Sub

    End Class
End Namespace
