' Softens a bitmap in place by replacing each pixel with the mean of its neighbours' ARGB values.
' Apply fixes the window at 3x3 and filters every pixel. gausianBlur walks the image, and Average
' samples a snapshot copy, so values written earlier never feed later averages.
Imports System.Drawing
Imports System.Collections

Public Class Blur
    Implements CardEffect

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        gausianBlur(in_image, False, New Size(3, 3))
    End Sub

    Private Function Average( _
        ByVal bmp As Bitmap, ByVal Size As Size, _
        ByVal PixelX As Integer, ByVal Pixely As Integer) As Color

        Dim physicalDimension As SizeF = bmp.PhysicalDimension
        Dim a As Integer
        Dim r As Integer
        Dim g As Integer
        Dim b As Integer

        'Create a table to store the colors for the block
        Dim colorlist As New ArrayList
        Dim c As Color
        ' CInt rounds 1.5 to 2, so a 3x3 size reads offsets -2 to 2, up to 25 pixels. Neighbours
        ' off the image are skipped, which leaves 9 pixels at a corner.
        For x As Integer = PixelX - CInt(Size.Width / 2) To PixelX + CInt(Size.Width / 2)
            For y As Integer = Pixely - CInt(Size.Height / 2) To Pixely + CInt(Size.Height / 2)

                'Check to make sure that the pixel we read is within the bounds of the image.
                If (x >= 0 And x < physicalDimension.Width) And _
                    (y >= 0 And y < physicalDimension.Height) Then

                    'Add the color to the list
                    colorlist.Add(bmp.GetPixel(x, y))
                End If

            Next
        Next

        'This is where we average out the colors
        For Each c In colorlist
            a += c.A
            r += c.R
            g += c.G
            b += c.B
        Next

        ' Each channel is its sum over the sampled pixels divided by their count and rounded, so
        ' alpha is blurred along with colour.
        Average = Color.FromArgb( _
                    CType(a / colorlist.Count, Integer), _
                    CType(r / colorlist.Count, Integer), _
                    CType(g / colorlist.Count, Integer), _
                    CType(b / colorlist.Count, Integer))

    End Function

    Private Sub gausianBlur(ByVal in_image As Image, ByVal alphaEdgesOnly As Boolean, ByVal blurSize As Size)

        ' The cast needs a Bitmap; any other Image throws here, outside the per-pixel Try.
        Dim bmp As Bitmap = CType(in_image, Bitmap)
        ' The clone keeps the original pixels for Average to read. Sampling bmp itself would mix
        ' already-blurred values into later pixels.
        Dim bmp_clone As Bitmap = CType(in_image.Clone, Bitmap)
        Dim x As Integer, y As Integer

        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Try
                    If Not alphaEdgesOnly Then
                        bmp.SetPixel(x, y, Average(bmp_clone, blurSize, x, y))
                    Else
                        ' With alphaEdgesOnly set, only pixels that are not fully opaque are
                        ' averaged; a pixel whose read or write throws keeps its old colour.
                        If bmp.GetPixel(x, y).A <> 255 Then
                            bmp.SetPixel(x, y, Average(bmp_clone, blurSize, x, y))
                        End If
                    End If
                Catch ex As Exception
                    'err
                End Try
            Next y
        Next x

        bmp_clone.Dispose()
    End Sub

End Class
