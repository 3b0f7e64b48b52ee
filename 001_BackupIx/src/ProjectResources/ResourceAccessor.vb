Namespace ProjectResources
''' <summary>
''' The tree's images (computer, drive, closed and open folder). The art is missing: each is a blank
''' 16x16 placeholder.
''' </summary>
Friend Module ResourceAccessor
    Friend ReadOnly BitmapResourceA As New Bitmap(16, 16)
    Friend ReadOnly BitmapResourceB As New Bitmap(16, 16)
    Friend ReadOnly BitmapResourceC As New Bitmap(16, 16)
    Friend ReadOnly BitmapResourceD As New Bitmap(16, 16)
End Module
End Namespace
