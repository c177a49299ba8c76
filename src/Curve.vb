' Shifts each pixel's red, green and blue in place by the difference between a tone-table entry
' and the pixel's grey level.
Imports System.Drawing
Imports System.Drawing.Image

Public Class Curve
    Implements CardEffect

    Private curve(255) As Byte

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        CurveImage(in_image)
    End Sub

    Private Sub CurveImage(ByVal in_image As Image)

        Dim bmp As Bitmap = CType(in_image, Bitmap)
        Dim x As Integer, y As Integer
        Dim i As Integer


        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Try
                    Dim clr As Color = bmp.GetPixel(x, y)
                    ' Example: R=200, G=100 and B=50 at 0.33 each give 115.5, which CInt rounds to
                    ' 116. The highest grey possible is 252.
                    Dim greyscale As Integer = _
                         CInt((clr.R * 0.33) + (clr.G * 0.33) + (clr.B * 0.33))
                    ' With the identity table the constructor fills, i is 0 and pixels come out
                    ' unchanged. A shift past 0..255 makes FromArgb throw, and that pixel is
                    ' skipped.
                    i = curve(greyscale) - greyscale
                    bmp.SetPixel(x, y, Color.FromArgb(clr.A, clr.R + i, clr.G + i, clr.B + i))
                Catch ex As Exception
                    ''error
                End Try
            Next
        Next
    End Sub

    Public Sub New()
        Dim i As Integer
        For i = 0 To 255 Step 1
            curve(i) = i
        Next
    End Sub
End Class
