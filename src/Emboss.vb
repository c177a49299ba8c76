' Produces a grey relief image in place. Each pixel becomes mid-grey plus a weighted sum of its
' 3x3 neighbours' grey levels, read from an unmodified clone. The constructor builds the weight
' table once, and every GetColor call uses it.
Imports System.Drawing
Imports System.Collections

Public Class Emboss
    Implements CardEffect

    Private m_weight(,) As Double

    Public Sub Apply(ByVal in_image As System.Drawing.Image) Implements CardEffect.Apply
        EmbossImage(in_image)
    End Sub

    Private Function GetColor( _
        ByVal bmp As Bitmap, ByVal Size As Size, _
        ByVal PixelX As Integer, ByVal Pixely As Integer, _
        ByVal in_smoothness As Byte) As Color

        Dim physicalDimension As SizeF = bmp.PhysicalDimension

        'Create a table to store the colors for the block
        Dim colorlist As New ArrayList
        Dim c As Color
        Dim greyscale As Integer
        Dim result As Double

        For x As Integer = PixelX - 1 To PixelX + 1
            For y As Integer = Pixely - 1 To Pixely + 1

                'Check to make sure that the pixel we read is within the bounds of the image.
                If (x >= 0 And x < physicalDimension.Width) And _
                    (y >= 0 And y < physicalDimension.Height) Then

                    c = bmp.GetPixel(x, y)
                    greyscale = CInt((c.R * 0.33) + (c.G * 0.33) + (c.B * 0.33))
                    ' Weights are indexed by x offset, then y offset, each plus one. Neighbours
                    ' outside the image add nothing, so edge pixels lose terms.
                    result += greyscale * m_weight(x - PixelX + 1, y - Pixely + 1)
                End If
            Next
        Next

        greyscale = CInt(result)
        ' Adding 128 centres the result: a flat area sums to 0 and comes out as grey 128. The
        ' value is then clamped to 0..255, and every pixel written is opaque.
        greyscale += 128
        If greyscale < 0 Then greyscale = 0
        If greyscale > 255 Then greyscale = 255

        Return Color.FromArgb(255, greyscale, greyscale, greyscale)
    End Function

    Private Function GetWeight() As Double(,)

        Dim weight(,) As Double
        Dim curvePosition As Double = 0
        Dim rulePosition As Double
        Dim angle As Double

        rulePosition = curvePosition * 2 * Math.PI / 360.0
        angle = Math.PI / 4.0

        ' ReDim (3,3) allocates a 4x4 array; only indices 0 to 2 are filled and read.
        ReDim weight(3, 3)

        ' With rulePosition 0, each side column gets 0.707, 0, -0.707 and the centre column gets
        ' 1, 0, -1 for rows y-1 to y+1. These sum to 0, so the filter reacts to changes between
        ' the rows above and below.
        weight(0, 0) = Math.Cos(rulePosition + angle)
        weight(0, 1) = Math.Cos(rulePosition + 2 * angle)
        weight(0, 2) = Math.Cos(rulePosition + 3 * angle)
        weight(1, 0) = Math.Cos(rulePosition)
        weight(1, 1) = 0.0
        weight(1, 2) = Math.Cos(rulePosition + 4 * angle)
        weight(2, 0) = Math.Cos(rulePosition - angle)
        weight(2, 1) = Math.Cos(rulePosition - 2 * angle)
        weight(2, 2) = Math.Cos(rulePosition - 3 * angle)

        Return weight
    End Function

    Private Sub EmbossImage(ByVal in_image As Image)

        Dim bmp As Bitmap = CType(in_image, Bitmap)
        ' Reading from the clone keeps already-embossed pixels out of later sums.
        Dim bmpclone As Bitmap = CType(in_image.Clone, Bitmap)
        Dim x As Integer, y As Integer

        For x = 0 To bmp.Width - 1
            For y = 0 To bmp.Height - 1
                Try
                    bmp.SetPixel(x, y, GetColor(bmpclone, New Size(3, 3), x, y, 180))
                Catch ex As Exception
                    'Error
                End Try
            Next
        Next

        bmpclone.Dispose()
    End Sub

    Public Sub New()
        m_weight = GetWeight()
    End Sub
End Class
