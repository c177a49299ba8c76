''' <summary>
''' Inverts each pixel's red, green and blue as 255 minus the value while keeping alpha, editing the
''' passed Bitmap in place. Pixels whose read or write throws are left unchanged.
''' </summary>
Public Class Invert
    Implements CardEffect

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        InvertImage(in_image)
    End Sub

    Private Sub InvertImage(ByVal in_image As Image)

        Dim bmp As Bitmap = CType(in_image, Bitmap)
        Dim x As Integer, y As Integer

        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Try
                    Dim colorFrom As Color = bmp.GetPixel(x, y)
                    bmp.SetPixel(x, y, Color.FromArgb(colorFrom.A, 255 - colorFrom.R, 255 - colorFrom.G, 255 - colorFrom.B))
                Catch ex As Exception
                    'error
                End Try
            Next
        Next

    End Sub
End Class
