' Gives a Bitmap a painted look in place. For each pixel, nearby colours from an unmodified clone
' are sorted into brightness bins, and the pixel becomes the average colour of the fullest bin.
' OilPaintingImage walks the pixels, and GetColor does the binning with 180 as its smoothness
' value.
Imports System.Drawing
Imports System.Collections

Public Class OilPainting
    Implements CardEffect

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        OilPaintingImage(in_image, New Size(3, 3))
    End Sub

    Private Function GetColor( _
        ByVal bmp As Bitmap, ByVal Size As Size, _
        ByVal PixelX As Integer, ByVal Pixely As Integer, ByVal in_smoothness As Byte) As Color

        Dim physicalDimension As SizeF = bmp.PhysicalDimension

        'Create a table to store the colors for the block
        Dim colorlist As New ArrayList

        ' CInt rounds 1.5 to 2, so a 3x3 size scans offsets -2 to +1 on each axis, up to 16
        ' pixels, reaching one pixel further up and left than down and right.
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

        'Now we have collected the colors in a table, it's time process them
        Dim rgbSize As Integer = 1 + in_smoothness
        Dim rgbbin(rgbSize) As Integer
        Dim rbin(rgbSize) As Integer
        Dim gbin(rgbSize) As Integer
        Dim bbin(rgbSize) As Integer
        Dim abin(rgbSize) As Integer

        Dim pointColor As Color
        Dim rgb As Integer
        Dim bin As Byte
        Dim rgbBinSize As Byte = in_smoothness

        For Each pointColor In colorlist
            ' Grey is scaled into bins 0 to 180. For example, R=G=B=100 gives grey 99 and 17820,
            ' and 17820/255 ≈ 69.9 rounds to bin 70.
            rgb = (pointColor.R * 0.33 + 0.33 * pointColor.G + pointColor.B * 0.33) * rgbBinSize
            bin = rgb / 255
            rgbbin(bin) += 1
            rbin(bin) += pointColor.R
            gbin(bin) += pointColor.G
            bbin(bin) += pointColor.B
            abin(bin) += pointColor.A
        Next

        Dim maxBinVal As Integer = 0
        Dim maxBin As Byte = 0
        Dim curBin As Byte = 0

        ' Ties go to the lower bin, because only a strictly larger count replaces the current
        ' maximum.
        While curBin <= rgbBinSize

            If rgbbin(curBin) > maxBinVal Then
                maxBin = curBin
                maxBinVal = rgbbin(curBin)
            End If

            curBin += 1
        End While

        ' Each channel is the bin's sum divided by its count. The result is the mean colour, alpha
        ' included, of the pixels in the most common brightness band.
        Return Color.FromArgb(abin(maxBin) / maxBinVal, _
                              rbin(maxBin) / maxBinVal, _
                              gbin(maxBin) / maxBinVal, _
                              bbin(maxBin) / maxBinVal)
    End Function

    Private Sub OilPaintingImage(ByVal in_image As Image, ByVal blurSize As Size)

        Dim bmp As Bitmap = CType(in_image, Bitmap)
        Dim bmpclone As Bitmap = CType(in_image.Clone, Bitmap)

        For x As Integer = 0 To bmp.Width - 1
            For y As Integer = 0 To bmp.Height - 1
                Try
                    bmp.SetPixel(x, y, GetColor(bmpclone, blurSize, x, y, 180))
                Catch ex As Exception
                    'err
                End Try
            Next y
        Next x

        bmpclone.Dispose()
    End Sub
End Class
