''' <summary>
''' The Card, Edit and Insert menus of Form1 on its canvas.
''' </summary>
Public Class CardTests

    <Fact>
    Sub InsertMenuAddsEachObjectSelectedAtTenTen()
        Dim form As Form1 = ShowForm1()
        Try
            ' Each Insert item is paired by index with the object type it must add.
            Dim items() As MenuItem = {form.mnuInsertPicture, form.mnuInsertShape, form.mnuInsertText}
            Dim types() As Type = {GetType(CardImage), GetType(CardShape), GetType(CardText)}
            For i As Integer = 0 To 2
                items(i).PerformClick()
                Dim obj As CardObject = form.CardCanvas1.Selection
                Assert.IsType(types(i), obj)
                Assert.Equal(New PointF(10, 10), obj.Location)
                Assert.Equal(New SizeF(100, 100), obj.Size)
                Assert.Same(obj, form.propCard.SelectedObject)
            Next
            ' All three join BackObjects, the list that new objects go to on a freshly shown form.
            Assert.Equal(3, form.CardCanvas1.Card.BackObjects.Count)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub CopyPasteAddsACopyAtTenTenAndDeleteRemovesTheSelection()
        Dim form As Form1 = ShowForm1()
        Try
            form.mnuInsertShape.PerformClick()
            Dim original As CardShape = form.CardCanvas1.Selection
            ' The original is moved off (10, 10) so the paste position can be told apart from a
            ' copied Location.
            original.Location = New PointF(60, 70)
            original.FillColor = Color.Red
            ' MenuItem16 then MenuItem17 leave a distinct shape selected. It keeps FillColor but
            ' is placed at (10, 10), not at the original's (60, 70).
            form.MenuItem16.PerformClick()
            form.MenuItem17.PerformClick()
            Dim copy As CardShape = form.CardCanvas1.Selection
            Assert.NotSame(original, copy)
            Assert.Equal(New PointF(10, 10), copy.Location)
            Assert.Equal(Color.Red, copy.FillColor)
            Assert.Equal(2, form.CardCanvas1.Card.BackObjects.Count)

            ' MenuItem18 takes out only the selected copy and clears the selection.
            form.MenuItem18.PerformClick()
            Assert.Null(form.CardCanvas1.Selection)
            Assert.Equal(New Object() {original}, form.CardCanvas1.Card.BackObjects.ToArray())
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub CopyPasteOfABandPutsCopiesAtTenTenAndDeleteTakesThemOff()
        Dim form As Form1 = ShowForm1()
        Try
            Dim colours() As Color = {Color.Red, Color.Blue, Color.Green}
            Dim places() As PointF = {New PointF(50, 120), New PointF(130, 150), New PointF(300, 120)}
            Dim sizes() As SizeF = {New SizeF(40, 40), New SizeF(30, 50), New SizeF(40, 40)}
            Dim originals(2) As CardShape
            For i As Integer = 0 To 2
                form.mnuInsertShape.PerformClick()
                originals(i) = form.CardCanvas1.Selection
                originals(i).FillColor = colours(i)
                originals(i).Size = sizes(i)
                ' Shapes 0 and 1 end at (90, 160) and (160, 200), while shape 2 starts at x 300.
                originals(i).Location = places(i)
            Next
            form.CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Select
            Mouse(form.CardCanvas1.picCanvas, "MouseMove", 40, 110)
            ' The band from (40, 110) to (200, 210) wholly holds shapes 0 and 1 but not shape 2,
            ' so two copies are expected.
            Drag(form.CardCanvas1.picCanvas, New Point(40, 110), New Point(200, 210))
            form.MenuItem16.PerformClick()
            form.MenuItem17.PerformClick()

            Dim objects As ArrayList = form.CardCanvas1.Card.BackObjects
            Assert.Equal(5, objects.Count)
            Dim band As CardSelection = form.CardCanvas1.Selection
            Assert.Equal(2, band.SelectedObjects.Count)
            For Each copy As CardShape In band.SelectedObjects
                ' Copies are matched to originals by their distinct fill colours. A range of 0 to
                ' 1 rules out a copy of the green shape.
                Dim i As Integer = Array.IndexOf(colours, copy.FillColor)
                Assert.InRange(i, 0, 1)
                Assert.DoesNotContain(copy, originals)
                Assert.Contains(copy, objects.ToArray())
                Assert.Equal(sizes(i), copy.Size)
                ' The copies keep their spacing, with the group's top-left corner (50, 120) moved
                ' to (10, 10). For example, shape 1 at (130, 150) lands at (90, 40).
                Assert.Equal(New PointF(places(i).X - 40, places(i).Y - 110), copy.Location)
            Next

            ' Deleting the pasted band removes both copies from the same list object read above
            ' and moves no original.
            form.MenuItem18.PerformClick()
            Assert.Equal(3, objects.Count)
            For i As Integer = 0 To 2
                Assert.Contains(originals(i), objects.ToArray())
                Assert.Equal(places(i), originals(i).Location)
            Next
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub SavedCardComesBackAfterNewAndAFileThatIsNoCardChangesNothing()
        Dim form As Form1 = ShowForm1()
        Dim file As String = IO.Path.GetTempFileName()
        Try
            form.CardCanvas1.Card.Author = "Ann"
            form.CardCanvas1.Card.Fold = CardCard.CardLook.Horizontal
            form.mnuInsertText.PerformClick()
            CType(form.CardCanvas1.Selection, CardText).Text = "Hello"
            ' Author, Fold and a text's words are set before saving so that each can be checked
            ' after the round trip.
            form.CardCanvas1.Save(file)

            form.mnuFileNew.PerformClick()
            Assert.Empty(form.CardCanvas1.Card.BackObjects)
            form.CardCanvas1.LoadFile(file)
            Dim card As CardCard = form.CardCanvas1.Card
            Assert.Equal("Ann", card.Author)
            Assert.Equal(CardCard.CardLook.Horizontal, card.Fold)
            Assert.Equal("Hello", CType(card.BackObjects(0), CardText).Text)
            Assert.Same(card, form.propCard.SelectedObject)

            ' A file that is not a card leaves the loaded card in place: the same instance, still
            ' holding its one object.
            IO.File.WriteAllText(file, "no card")
            form.CardCanvas1.LoadFile(file)
            Assert.Same(card, form.CardCanvas1.Card)
            Assert.Equal(1, card.BackObjects.Count)

            ' A card file that holds a type no card is made of is not read.
            Dim foreign As New CardCard
            ' A Hashtable serializes, so the file is a well-formed BinaryFormatter stream, and
            ' only the type inside makes LoadFile keep the current card.
            foreign.BackObjects.Add(New Hashtable())
            Using stream As IO.Stream = IO.File.Create(file)
                Dim formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                formatter.Serialize(stream, foreign)
            End Using
            form.CardCanvas1.LoadFile(file)
            Assert.Same(card, form.CardCanvas1.Card)

            ' A path under a missing folder makes Save throw an IOException, such as
            ' DirectoryNotFoundException, out to the caller.
            Assert.ThrowsAny(Of IO.IOException)(Sub() form.CardCanvas1.Save("/no/such/folder/card.mcp"))
        Finally
            form.Close()
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Sub CardSizeResizesTheCanvasAndATextThatIsNoSizeIsRefused()
        Dim form As Form1 = ShowForm1()
        Try
            Dim card As CardCard = form.CardCanvas1.Card
            Dim g As Graphics = form.CreateGraphics()
            ' The size text is in inches. 10 by 7 becomes 10 * DpiX by 7 * DpiY pixels, which is
            ' 960 by 672 at 96 dpi, for both the canvas and its image.
            card.CardSize = "10"" x 7"""
            Assert.Equal(New Size(CInt(10 * g.DpiX), CInt(7 * g.DpiY)), form.CardCanvas1.picCanvas.Size)
            Assert.Equal(form.CardCanvas1.picCanvas.Size, form.CardCanvas1.picCanvas.Image.Size)

            ' A text that is no size throws FormatException and leaves both CardSize and the inch
            ' size of 10 by 7 unchanged.
            Assert.ThrowsAny(Of FormatException)(Sub() card.CardSize = "abc")
            Assert.Equal("10"" x 7""", card.CardSize)
            Assert.Equal(New SizeF(10, 7), card.ScreenSize)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub EachSideShowsItsOwnObjects()
        Dim form As Form1 = ShowForm1()
        Try
            Dim card As CardCard = form.CardCanvas1.Card
            ' Each side keeps its own object list, so a shape inserted on one side covers (60, 60)
            ' only on that side.
            card.Side = CardCard.CardSide.Inside
            form.mnuInsertShape.PerformClick()
            CType(form.CardCanvas1.Selection, CardShape).FillColor = Color.Red
            card.Side = CardCard.CardSide.Outside
            Assert.Equal(Color.White.ToArgb(), CanvasImage(form).GetPixel(60, 60).ToArgb())
            form.mnuInsertShape.PerformClick()
            CType(form.CardCanvas1.Selection, CardShape).FillColor = Color.Blue
            Assert.Equal(Color.Blue.ToArgb(), CanvasImage(form).GetPixel(60, 60).ToArgb())

            card.Side = CardCard.CardSide.Inside
            Assert.Equal(Color.Red.ToArgb(), CanvasImage(form).GetPixel(60, 60).ToArgb())
            Assert.Equal(1, card.FrontObjects.Count)
            Assert.Equal(1, card.BackObjects.Count)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub PrintGivesTheOutsidePageThenTheInsidePage()
        Dim form As Form1 = ShowForm1()
        Dim folder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' Write times of the PDFs already in HOME/PDF are kept, so a printed file is found whether
        ' it is new or rewritten.
        Dim before As New Hashtable()
        If IO.Directory.Exists(folder) Then
            For Each f As String In IO.Directory.GetFiles(folder, "*.pdf")
                before(f) = IO.File.GetLastWriteTimeUtc(f)
            Next
        End If
        Try
            Dim card As CardCard = form.CardCanvas1.Card
            card.Side = CardCard.CardSide.Outside
            form.mnuInsertShape.PerformClick()
            CType(form.CardCanvas1.Selection, CardShape).FillColor = Color.Blue
            card.Side = CardCard.CardSide.Inside
            form.mnuInsertShape.PerformClick()
            CType(form.CardCanvas1.Selection, CardShape).FillColor = Color.Red
            ' The print is expected to come out as a PDF in that folder. The form is closed before
            ' the wait.
            form.mnuFilePrint.PerformClick()
        Finally
            form.Close()
        End Try

        Dim pdf As String = Nothing
        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' Polls every half second, for up to 60 seconds, for a PDF that is new or has a changed
        ' write time.
        While pdf Is Nothing AndAlso waited.Elapsed.TotalSeconds < 60
            Threading.Thread.Sleep(500)
            If IO.Directory.Exists(folder) Then
                For Each f As String In IO.Directory.GetFiles(folder, "*.pdf")
                    If before.Contains(f) = False OrElse before(f) <> IO.File.GetLastWriteTimeUtc(f) Then pdf = f
                Next
            End If
        End While
        Assert.NotNull(pdf)
        ' A further second passes before rendering, so a file still being written is not read.
        Threading.Thread.Sleep(1000)

        Dim pages As String = IO.Path.Combine(IO.Path.GetTempPath(), "card-page")
        ' Old page images are deleted first, so an image left from an earlier run cannot stand in
        ' for a missing page.
        For Each stale As String In IO.Directory.GetFiles(IO.Path.GetTempPath(), "card-page-*.png")
            IO.File.Delete(stale)
        Next
        ' pdftoppm renders each page at 20 dpi to card-page-1.png, card-page-2.png and so on.
        Process.Start("pdftoppm", "-r 20 -png """ & pdf & """ " & pages).WaitForExit()
        Dim outside As New Bitmap(pages & "-1.png")
        Dim inside As New Bitmap(pages & "-2.png")
        Assert.True(HasColour(outside, Color.Blue))
        Assert.False(HasColour(outside, Color.Red))
        Assert.True(HasColour(inside, Color.Red))
        Assert.False(HasColour(inside, Color.Blue))
        ' There are exactly two pages, Outside then Inside, and each shows only its own shape's
        ' colour.
        Assert.False(IO.File.Exists(pages & "-3.png"))
    End Sub
End Class
