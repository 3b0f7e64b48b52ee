''' <summary>
''' The backup engine the program's restore helpers hold. Nothing but its construction is used yet.
''' </summary>
Public Class BackupFileEngine

    Public Sub New(ByVal maxRetries As Integer, ByVal timeout As Integer)
    End Sub

End Class
