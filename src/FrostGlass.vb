Imports System.Drawing
Imports System.Collections

Public Class FrostGlass
    Implements CardEffect

    ''' <summary>
    ''' One generator is kept for the instance, so each sampled pixel draws the next value from the
    ''' same sequence.
    ''' </summary>
    Private m_random As New Random()

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        ' With a 3x3 size, CInt(3 / 2) rounds 1.5 to even, giving 2, so GetColor samples x-2 to
        ' x+1 and y-2 to y+1, a 4x4 block offset up and left.
        FrostGlassImage(in_image, New Size(3, 3))
    End Sub

    Private Function GetColor(ByVal bmp As Bitmap, ByVal Size As Size, _
        ByVal PixelX As Integer, ByVal Pixely As Integer, _
        ByVal in_smoothness As Byte) As Color

        Dim physicalDimension As SizeF = bmp.PhysicalDimension

        'Create a table to store the colors for the block
        Dim colorlist As New ArrayList
        Dim c As Color

        For x As Integer = PixelX - CInt(Size.Width / 2) To PixelX + CInt(Size.Width / 2) - 1
            For y As Integer = Pixely - CInt(Size.Height / 2) To Pixely + CInt(Size.Height / 2) - 1

                'Check to make sure that the pixel we read is within the bounds of the image.
                If (x >= 0 And x < physicalDimension.Width) And _
                    (y >= 0 And y < physicalDimension.Height) Then

                    'Add the color to the list
                    colorlist.Add(bmp.GetPixel(x, y))
                End If
            Next
        Next

        ' Picks one in-bounds neighbour at random; this scatter gives the frosted look.
        Dim p1 As Integer = m_random.Next(0, colorlist.Count)
        c = colorlist(p1)
        Return c
    End Function

    Private Sub FrostGlassImage(ByVal in_image As Image, ByVal blurSize As Size)

        Dim bmp As Bitmap = CType(in_image, Bitmap)
        ' Reading from an unchanged copy keeps already scattered pixels from being sampled again.
        Dim bmp_clone As Bitmap = CType(in_image.Clone, Bitmap)
        Dim x As Integer, y As Integer

        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                ' A failure on one pixel leaves that pixel as it was and the loop goes on.
                Try
                    bmp.SetPixel(x, y, GetColor(bmp_clone, blurSize, x, y, 180))
                Catch ex As Exception
                    'Error
                End Try
            Next
        Next

        bmp_clone.Dispose()
    End Sub

End Class
