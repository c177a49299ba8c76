''' <summary>
''' Checks that starting the form puts the canvas's card into the property grid and sizes the
''' picture box, and its image, to 5.5 by 4.25 inches at screen DPI.
''' </summary>
Public Class StartTests

    <Fact>
    Sub StartShowsTheCardInTheGridAndSizesTheCanvas()
        Dim form As Form1 = ShowForm1()
        Try
            Dim card As CardCard = form.CardCanvas1.Card
            Assert.Same(card, form.propCard.SelectedObject)
            Dim g As Graphics = form.CreateGraphics()
            ' At 96 DPI this expects 528 by 408 pixels.
            Assert.Equal(CInt(5.5 * g.DpiX), form.CardCanvas1.picCanvas.Width)
            Assert.Equal(CInt(4.25 * g.DpiY), form.CardCanvas1.picCanvas.Height)
            Assert.Equal(form.CardCanvas1.picCanvas.Size, form.CardCanvas1.picCanvas.Image.Size)
        Finally
            ' Runs in Finally so a failed assertion still closes the form.
            form.Close()
        End Try
    End Sub
End Class
