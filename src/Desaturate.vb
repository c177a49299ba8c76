' Turns a Bitmap grey in place, setting red, green and blue to one weighted level while keeping
' alpha.
Imports System.Drawing
Imports System.Drawing.Image

Public Class Desaturate
    Implements CardEffect

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        GrayImage(in_image)
    End Sub

    Private Sub GrayImage(ByVal in_image As Image)
        Dim bmp As Bitmap = CType(in_image, Bitmap)
        Dim x As Integer, y As Integer
        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Try
                    Dim clr As Color = bmp.GetPixel(x, y)
                    Dim greyscale As Integer = _
                         CInt((clr.R * 0.33) + (clr.G * 0.33) + (clr.B * 0.33))
                    ' Example: (200,100,50) becomes (116,116,116). Pixels whose read or write
                    ' throws are left as they were.
                    bmp.SetPixel(x, y, Color.FromArgb(clr.A, greyscale, greyscale, greyscale))
                Catch ex As Exception
                    ''error
                End Try
            Next
        Next
    End Sub

End Class
