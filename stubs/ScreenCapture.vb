' Stand-in for the outside ScreenShot library that Form2 calls to read the screen. It is no copy
' of that library: it does the same work with Graphics.CopyFromScreen.
Namespace Global.ScreenShot

    ''' <summary>
    ''' Copies a rectangle of the screen into a new bitmap.
    ''' </summary>
    Public Class ScreenCapture

        ''' <summary>
        ''' A bitmap in_width by in_height of the screen from in_rect's top-left corner on.
        ''' </summary>
        Public Function CaptureDeskTopRectangle(ByVal in_rect As Rectangle, ByVal in_width As Integer, ByVal in_height As Integer) As Bitmap
            Dim bmp As New Bitmap(in_width, in_height)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.CopyFromScreen(in_rect.Location, Point.Empty, New Size(in_width, in_height))
            g.Dispose()
            Return bmp
        End Function
    End Class
End Namespace
