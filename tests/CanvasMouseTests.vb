''' <summary>
''' Form1's canvas driven through the mouse events of its picture box.
''' </summary>
Public Class CanvasMouseTests

    <Fact>
    Sub DrawModeDragMakesTheObjectAndReleasesTheToolButtons()
        ' The drag below is expected to make a CardShape after the tool button at index 9 is
        ' clicked and stays pushed.
        Dim form As Form1 = ShowForm1()
        Try
            ClickToolButton(form, 9)
            Assert.True(form.ToolBar1.Buttons(9).Pushed)
            ' The drag runs up and to the left, so the frame comes from both corners: width 120 -
            ' 20 = 100, height 90 - 30 = 60, and the far corner (20, 30) becomes Location.
            Drag(form.CardCanvas1.picCanvas, New Point(120, 90), New Point(70, 60), New Point(20, 30))

            Dim obj As CardObject = form.CardCanvas1.Selection
            Assert.IsType(Of CardShape)(obj)
            Assert.Equal(New PointF(20, 30), obj.Location)
            Assert.Equal(New SizeF(100, 60), obj.Size)
            Assert.Same(obj, form.propCard.SelectedObject)
            Assert.Equal(CardCanvas.enumDrawMode.Select, form.CardCanvas1.DrawMode)
            Assert.False(form.ToolBar1.Buttons(9).Pushed)

            ' Draw is set directly, with no tool button pushed. A press and release at one point
            ' then adds nothing, so the count stays at 1.
            form.CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Draw
            Drag(form.CardCanvas1.picCanvas, New Point(300, 200))
            Assert.Equal(1, form.CardCanvas1.Card.BackObjects.Count)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub PressSelectsAnObjectAndDragMovesIt()
        Dim form As Form1 = ShowForm1()
        Try
            form.mnuInsertShape.PerformClick()
            Dim first As CardObject = form.CardCanvas1.Selection
            form.mnuInsertShape.PerformClick()
            Dim second As CardObject = form.CardCanvas1.Selection
            ' Inserted objects land at (10, 10) as 100 by 100, so moving the second one away
            ' leaves only the first under (50, 50).
            second.Location = New PointF(200, 100)

            form.CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Select
            ' This is a hover before the press, as a real mouse gives. The right-edge test shows
            ' that a hover alone already sets the cursor.
            Mouse(form.CardCanvas1.picCanvas, "MouseMove", 50, 50)
            Drag(form.CardCanvas1.picCanvas, New Point(50, 50), New Point(65, 60), New Point(80, 70))
            Assert.Same(first, form.CardCanvas1.Selection)
            ' The drag ends 30 right and 20 down of the press, which moves the first object from
            ' (10, 10) to (40, 30).
            Assert.Equal(New PointF(40, 30), first.Location)
            Assert.Equal(New PointF(200, 100), second.Location)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub BandSelectsTheObjectsWhollyInsideAndDragMovesThemAll()
        Dim form As Form1 = ShowForm1()
        Try
            Dim objs(2) As CardObject
            For i As Integer = 0 To 2
                form.mnuInsertShape.PerformClick()
                objs(i) = form.CardCanvas1.Selection
                objs(i).Size = New SizeF(40, 40)
                objs(i).Location = New PointF(20 + 100 * i, 20)
            Next
            form.CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Select
            Mouse(form.CardCanvas1.picCanvas, "MouseMove", 5, 5)
            ' The band from (5, 5) to (200, 80) wholly holds the objects spanning x 20 to 60 and
            ' 120 to 160. The third spans 220 to 260 and lies outside it.
            Drag(form.CardCanvas1.picCanvas, New Point(5, 5), New Point(100, 50), New Point(200, 80))

            Dim band As CardSelection = form.CardCanvas1.Selection
            Assert.Equal(2, band.SelectedObjects.Count)
            Assert.Contains(objs(0), band.SelectedObjects.ToArray())
            Assert.Contains(objs(1), band.SelectedObjects.ToArray())

            ' A press on one member of the band drags every member. The move of 20 right and 15
            ' down shifts both selected objects, and the third stays at (220, 20).
            Drag(form.CardCanvas1.picCanvas, New Point(30, 30), New Point(40, 40), New Point(50, 45))
            Assert.Equal(New PointF(40, 35), objs(0).Location)
            Assert.Equal(New PointF(140, 35), objs(1).Location)
            Assert.Equal(New PointF(220, 20), objs(2).Location)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub DragFromTheRightEdgeWidensTheSelection()
        Dim form As Form1 = ShowForm1()
        Try
            form.mnuInsertShape.PerformClick()
            Dim obj As CardObject = form.CardCanvas1.Selection
            form.CardCanvas1.DrawMode = CardCanvas.enumDrawMode.Select
            ' The object's right edge is at 10 + 100 = 110, so hovering there shows the west-east
            ' sizing cursor.
            Mouse(form.CardCanvas1.picCanvas, "MouseMove", 110, 60)
            Assert.Same(Cursors.SizeWE, form.CardCanvas1.Cursor)
            Drag(form.CardCanvas1.picCanvas, New Point(110, 60), New Point(140, 65))
            Assert.Equal(New PointF(10, 10), obj.Location)
            ' Only the width follows: 30 more to the right gives 130. The 5-pixel drop and the
            ' Location are ignored.
            Assert.Equal(New SizeF(130, 100), obj.Size)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub MouseMoveShowsThePositionInTheStatusBar()
        Dim form As Form1 = ShowForm1()
        Try
            Mouse(form.CardCanvas1.picCanvas, "MouseMove", 42, 17)
            Assert.Equal("x=42, y=17", form.StatusBar1.Panels(1).Text)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub AirbrushMakesThePressedColourOfTheSelectedPictureTransparent()
        Dim form As Form1 = ShowForm1()
        Try
            Dim bmp As New Bitmap(20, 20)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            ' The left half, x 0 to 9, is blue and the right half is white.
            g.FillRectangle(Brushes.Blue, 0, 0, 10, 20)
            g.Dispose()
            form.CardCanvas1.AddImage(bmp)
            ClickToolButton(form, 13)
            ' After tool button 13, the asserts require canvas (25, 15) to fall on picture pixel
            ' (15, 5), in the white half. So the picture sits unscaled with its corner at (10,
            ' 10).
            Mouse(form.CardCanvas1.picCanvas, "MouseDown", 25, 15)
            Mouse(form.CardCanvas1.picCanvas, "MouseUp", 25, 15)

            Dim picture As Bitmap = CType(form.CardCanvas1.Selection, CardImage).Picture
            ' Only the pressed colour loses its alpha, and the blue pixels keep their full colour.
            Assert.Equal(0, picture.GetPixel(15, 5).A)
            Assert.Equal(Color.Blue.ToArgb(), picture.GetPixel(5, 5).ToArgb())
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub RemoveBackgroundClearsThePanelUnderTheRightPress()
        Dim form As Form1 = ShowForm1()
        Try
            Dim card As CardCard = form.CardCanvas1.Card
            card.Side = CardCard.CardSide.Outside
            card.Background1 = New Bitmap(10, 10)
            card.Background4 = New Bitmap(10, 10)
            Dim canvas As PictureBox = form.CardCanvas1.picCanvas
            ' On the Outside side, a right press three quarters across, in the right half, makes
            ' Remove Background clear Background4 and leave Background1.
            Mouse(canvas, "MouseDown", canvas.Width * 3 \ 4, 50, MouseButtons.Right)
            form.CardCanvas1.mnuRemoveBackground.PerformClick()
            Assert.Null(card.Background4)
            Assert.NotNull(card.Background1)
        Finally
            form.Close()
        End Try
    End Sub
End Class
