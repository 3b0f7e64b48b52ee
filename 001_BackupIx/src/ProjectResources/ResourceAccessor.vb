Namespace ProjectResources
''' <summary>
''' The tree's images (computer, drive, closed and open folder). The art is missing: each is a blank
''' 16x16 placeholder.
''' </summary>
Friend Module ResourceAccessor
    Friend ReadOnly ClosedFolderBitmap As New Bitmap(16, 16)
    Friend ReadOnly ComputerBitmap As New Bitmap(16, 16)
    Friend ReadOnly DriveBitmap As New Bitmap(16, 16)
    Friend ReadOnly OpenFolderBitmap As New Bitmap(16, 16)
End Module
End Namespace
