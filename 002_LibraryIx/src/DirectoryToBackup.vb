Option Explicit On 

''' <summary>
''' One folder entry, saved and loaded in this field order.
''' </summary>
Public Structure DirectoryToBackup
    Public directoryName As String
    Public includeSubDirectories As Boolean
    Public versions As Integer
    Public encryption As Boolean
End Structure
