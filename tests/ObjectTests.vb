Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Card objects as CardCanvas draws them on Form1's canvas.
''' </summary>
Public Class ObjectTests

    ''' <summary>
    ''' Inserts a 100 by 100 shape at (10, 10), sets its outline by name and fills it red for pixel
    ''' checks.
    ''' </summary>
    Private Function AddShape(ByVal in_form As Form1, ByVal in_kind As String) As CardShape
        in_form.mnuInsertShape.PerformClick()
        Dim shape As CardShape = in_form.CardCanvas1.Selection
        shape.Shape = in_kind
        shape.FillColor = Color.Red
        Return shape
    End Function

    ''' <summary>
    ''' As the property grid sets a typed text.
    ''' </summary>
    Private Sub SetInGrid(ByVal in_obj As Object, ByVal in_name As String, ByVal in_text As String)
        ' Uses the property's own TypeConverter, so a text such as "10;200" is parsed as the grid
        ' would parse it.
        Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(in_obj)(in_name)
        prop.SetValue(in_obj, prop.Converter.ConvertFromString(in_text))
    End Sub

    Private Function Pixel(ByVal in_form As Form1, ByVal in_x As Integer, ByVal in_y As Integer) As Integer
        Return CanvasImage(in_form).GetPixel(in_x, in_y).ToArgb()
    End Function

    <Fact>
    Sub ShapesDrawInTheirColoursInsideTheirFrame()
        Dim form As Form1 = ShowForm1()
        Try
            Dim shape As CardShape = AddShape(form, "Rectangle")
            shape.BorderColor = Color.Blue
            shape.BorderWidth = 4
            ' The frame spans 10 to 110, so x 10 lies in the 4-pixel blue border, the middle is
            ' red and x 116 is outside.
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 60, 60))
            Assert.Equal(Color.Blue.ToArgb(), Pixel(form, 10, 60))
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 116, 60))

            shape.Shape = "Eclipse"
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 60, 60))
            ' (14, 14) is inside the frame's corner but outside the ellipse drawn in it.
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 14, 14))

            shape.Shape = "Pie"
            SetInGrid(shape, "Property", "10;200")
            ' Around the centre (60, 60), (60, 95) sits at 90 degrees and (25, 55) near 188, both
            ' inside. (60, 25) at 270 and (95, 55) near 352 lie outside, matching 10 to 210
            ' degrees clockwise on screen.
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 60, 95))
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 25, 55))
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 60, 25))
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 95, 55))

            shape.Shape = "Rectangle"
            shape.GradientColor = Color.Blue
            shape.GradientMode = LinearGradientMode.Horizontal
            shape.Gradient = True
            ' With a horizontal red-to-blue gradient, the pixel just inside the left border is
            ' mostly red and the one near the right border is mostly blue.
            Dim left As Color = CanvasImage(form).GetPixel(16, 60)
            Dim right As Color = CanvasImage(form).GetPixel(104, 60)
            Assert.True(left.R > 200 AndAlso left.B < 55)
            Assert.True(right.B > 200 AndAlso right.R < 55)
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub PropertyGridShowsTheShapeStyleRows()
        Dim form As Form1 = ShowForm1()
        Try
            form.mnuInsertShape.PerformClick()
            Dim item As GridItem = form.propCard.SelectedGridItem
            ' Climbs to the root grid item, then walks every row breadth-first through a queue, so
            ' nested rows are included.
            Do While item.Parent Is Nothing = False
                item = item.Parent
            Loop
            Dim labels As New ArrayList
            Dim items As New Queue()
            items.Enqueue(item)
            Do While items.Count > 0
                item = items.Dequeue()
                labels.Add(item.Label)
                For Each child As GridItem In item.GridItems
                    items.Enqueue(child)
                Next
            Loop
            For Each name As String In New String() {"BorderWidth", "BorderColor", "FillColor", "Shape"}
                Assert.Contains(name, labels.ToArray())
            Next
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub TurnedTextAndPictureDrawAndAreFoundInsideTheirTurnedFrame()
        Dim form As Form1 = ShowForm1()
        Try
            Dim red As New Bitmap(10, 10)
            Graphics.FromImage(red).Clear(Color.Red)
            form.CardCanvas1.AddImage(red)
            Dim picture As CardObject = form.CardCanvas1.Selection
            picture.Location = New PointF(150, 20)
            picture.Size = New SizeF(100, 100)
            picture.Rotation = 90
            ' Turned 90 degrees about (150, 20), an offset (a, b) becomes (-b, a). The frame then
            ' spans x 50 to 150, so (100, 70) is on the picture and (200, 70), inside the unturned
            ' frame, is not.
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 100, 70))
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 200, 70))
            Assert.Same(picture, form.CardCanvas1.HitTest(100, 70))
            Assert.Null(form.CardCanvas1.HitTest(200, 70))

            form.mnuInsertText.PerformClick()
            Dim text As CardObject = form.CardCanvas1.Selection
            text.Location = New PointF(450, 20)
            text.Rotation = 90
            ' The text keeps its inserted 100 by 100 size. Turned about (450, 20), it covers x 350
            ' to 450, so black ink is expected there and none in x 452 to 527.
            Assert.True(HasColour(CanvasImage(form), Color.Black, New Rectangle(350, 20, 101, 100)))
            Assert.False(HasColour(CanvasImage(form), Color.Black, New Rectangle(452, 20, 76, 100)))
            Assert.Same(text, form.CardCanvas1.HitTest(420, 70))
            Assert.Null(form.CardCanvas1.HitTest(500, 70))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub PieKeepsItsAnglesThroughCopyPasteAndSaveOpen()
        Dim form As Form1 = ShowForm1()
        Dim file As String = IO.Path.GetTempFileName()
        Try
            Dim shape As CardShape = AddShape(form, "Pie")
            SetInGrid(shape, "Property", "10;200")
            form.CardCanvas1.Copy()
            form.CardCanvas1.Paste()
            Dim copy As CardShape = form.CardCanvas1.Selection
            Assert.Equal("Pie", copy.Shape)
            Assert.Equal(10, copy.Property.Start)
            Assert.Equal(200, copy.Property.Angle)

            form.CardCanvas1.Delete()
            form.CardCanvas1.Save(file)
            form.CardCanvas1.NewFile()
            ' After the copy is deleted and the card saved, NewFile then LoadFile bring back the
            ' original pie, drawn as before.
            form.CardCanvas1.LoadFile(file)
            Dim loaded As CardShape = form.CardCanvas1.Card.BackObjects(0)
            Assert.Equal(10, loaded.Property.Start)
            Assert.Equal(200, loaded.Property.Angle)
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 60, 95))
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 60, 25))
        Finally
            form.Close()
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Sub ChangingTheSelectedTextsColourRedrawsTheCanvas()
        Dim form As Form1 = ShowForm1()
        Try
            form.mnuInsertText.PerformClick()
            Assert.False(HasColour(CanvasImage(form), Color.Red))
            SetInGrid(form.propCard.SelectedObject, "Color", "Red")
            ' The text sits at (10, 10), so its red ink is looked for in the top 30 pixels of its
            ' frame.
            Assert.True(HasColour(CanvasImage(form), Color.Red, New Rectangle(10, 10, 100, 30)))

            SetInGrid(form.propCard.SelectedObject, "Shadow", "Blue")
            ' A shadow colour alone shows no blue. Once Depth is 2, the shadow appears within a
            ' rectangle reaching left to x 6 and 34 pixels down.
            Assert.False(HasColour(CanvasImage(form), Color.Blue))
            SetInGrid(form.propCard.SelectedObject, "Depth", "2")
            Assert.True(HasColour(CanvasImage(form), Color.Blue, New Rectangle(6, 10, 100, 34)))
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub EffectMenuChangesOnlyASelectedPicture()
        Dim form As Form1 = ShowForm1()
        Try
            Dim bmp As New Bitmap(2, 2)
            Graphics.FromImage(bmp).Clear(Color.FromArgb(200, 10, 100))
            form.CardCanvas1.AddImage(bmp)
            form.mnuEffectInvert.PerformClick()
            ' The effect changes the very bitmap that was added. Each channel becomes 255 minus
            ' itself, so 200, 10, 100 turns into 55, 245, 155.
            Assert.Equal(Color.FromArgb(55, 245, 155).ToArgb(), bmp.GetPixel(1, 1).ToArgb())

            Graphics.FromImage(bmp).Clear(Color.FromArgb(30, 60, 90))
            form.mnuEffectDesaturate.PerformClick()
            Assert.Equal(Color.FromArgb(59, 59, 59).ToArgb(), bmp.GetPixel(0, 1).ToArgb())

            For Each insert As MenuItem In New MenuItem() {form.mnuInsertShape, form.mnuInsertText}
                insert.PerformClick()
                Dim obj As CardObject = form.CardCanvas1.Selection
                ' With a shape or text selected, the effect items keep the selection and leave the
                ' picture at grey 59.
                form.mnuEffectInvert.PerformClick()
                form.mnuEffectBlur.PerformClick()
                Assert.Same(obj, form.CardCanvas1.Selection)
            Next
            Assert.Equal(Color.FromArgb(59, 59, 59).ToArgb(), bmp.GetPixel(0, 1).ToArgb())
        Finally
            form.Close()
        End Try
    End Sub

    <Fact>
    Sub SavedShapeOutlineIsLoadedByItsName()
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "Shape")
        IO.Directory.CreateDirectory(folder)
        Dim form As Form1 = ShowForm1()
        Try
            AddShape(form, "Eclipse")
            ' The ellipse outline is saved under Shape beside the program, the folder in which a
            ' shape name is then found.
            form.CardCanvas1.SaveShape(IO.Path.Combine(folder, "Oval.dat"))

            form.CardCanvas1.Delete()

            Dim shape As CardShape = AddShape(form, "Rectangle")
            ' A rectangle covers its frame corner (14, 14). Under the name Oval it takes the saved
            ' ellipse outline, so the corner turns white and the middle stays red.
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 14, 14))
            shape.Shape = "Oval"
            Assert.Equal(Color.White.ToArgb(), Pixel(form, 14, 14))
            Assert.Equal(Color.Red.ToArgb(), Pixel(form, 60, 60))

            Assert.ThrowsAny(Of IO.IOException)(Sub() form.CardCanvas1.SaveShape("/no/such/folder/Oval.dat"))
        Finally
            form.Close()
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Sub NewContactTemplateReadsTitleAndFormatBetweenDollars()
        Dim form As Form1 = ShowForm1()
        Try
            form.CardCanvas1.AddObject(CardCanvas.enumObjectType.Contact)
            Dim contact As CardContact = form.CardCanvas1.Selection
            ' A new contact starts from a template whose token between dollar signs is a field
            ' name, and Format swaps that token.
            Assert.Equal("Dear $FirstName$", contact.Text)
            contact.Format = "LastName"
            Assert.Equal("Dear $LastName$", contact.Text)

            contact.Text = "Hello $LastName$"
            contact.Shadow = Color.Blue
            form.CardCanvas1.Copy()
            ' Copy and Paste keep both the edited template and the shadow colour.
            form.CardCanvas1.Paste()
            Dim copy As CardContact = form.CardCanvas1.Selection
            Assert.Equal("Hello $LastName$", copy.Text)
            Assert.Equal(Color.Blue, copy.Shadow)
        Finally
            form.Close()
        End Try
    End Sub
End Class
