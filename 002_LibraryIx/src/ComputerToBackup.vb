''' <summary>
''' Holds one computer name and its passphrase as public fields.
''' </summary>
Public Structure ComputerToBackup
    Public computerName As String
    Public passphrase As String
End Structure
