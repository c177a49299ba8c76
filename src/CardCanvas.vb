' Hosts the editing surface for a card: a picture box whose bitmap is rebuilt from the card's
' background images and object list, plus mouse handling to create, select, move and resize
' objects. m_objects points at the card's front or back list. Most changes are followed by Draw,
' which rebuilds the bitmap and then redraws the selection frame on the screen. Selection frames,
' move frames and the band are reversible screen lines, so each must be drawn a second time at the
' same place to erase it, and the last drawn position is kept for that. A press, the moves after
' it and the release share m_down, m_moveSelect, m_startPoint and the cursor shape, which together
' decide whether the release moves, resizes, creates or band-selects.
Imports System.Drawing
Imports System.ComponentModel
Imports System.Collections

Partial Friend Class CardCanvas

    ''' <summary>
    ''' Raised on every mouse move over picCanvas, pressed or not, with picCanvas coordinates.
    ''' </summary>
    Public Event CursorPosition(ByVal x As Integer, ByVal y As Integer)

    Public Sub New()
        InitializeComponent()
        ' The three mouse handlers and Paint are attached here, while other events use Handles
        ' clauses; attaching one handler both ways would make it run twice per event.
        AddHandler picCanvas.MouseMove, AddressOf picCanvas_MouseMove
        AddHandler picCanvas.MouseUp, AddressOf picCanvas_MouseUp
        AddHandler picCanvas.MouseDown, AddressOf picCanvas_MouseDown
        AddHandler Me.Paint, AddressOf CardCanvas_Paint
    End Sub

    ''' <summary>
    ''' Raised by the Selection setter only when the selected object actually changes, and directly
    ''' by LoadFile and NewFile after they clear the selection.
    ''' </summary>
    Public Event SelectionChaned()
    ''' <summary>
    ''' Raised by every DrawMode assignment, even to the same value, and by setting ObjectType to
    ''' Select, which reports Select without changing m_mode.
    ''' </summary>
    Public Event ModeChanged(ByVal in_mode As enumDrawMode)
    ''' <summary>
    ''' Declared WithEvents so that m_selectedObj_Update follows whichever object is selected; plain
    ''' assignments elsewhere rewire the handler just as the Selection setter does. Holds either one
    ''' object or a CardSelection grouping the objects of a band.
    ''' </summary>
    WithEvents m_selectedObj As CardObject
    ''' <summary>
    ''' The card's own front or back list, so adding or removing here changes the card itself. It is
    ''' taken again on load and whenever the card's size changes.
    ''' </summary>
    Private m_objects As ArrayList
    Private m_type As enumObjectType
    ''' <summary>
    ''' m_startPoint is the press point in picCanvas coordinates; every move and resize offset is
    ''' measured from it.
    ''' </summary>
    Private m_startPoint As PointF, m_endPoint As PointF
    Private m_mode As enumDrawMode = enumDrawMode.Draw
    ''' <summary>
    ''' The last point the moving frames or band were drawn for, kept so the same reversible lines
    ''' can be drawn again to erase them.
    ''' </summary>
    Private m_endX As Single, m_endY As Single
    Private m_eraser As Pen
    Private m_drawPen As Pen
    ''' <summary>
    ''' Set only by a left press outside Airbrush mode; MouseUp ignores releases while it is False.
    ''' </summary>
    Private m_down As Boolean
    ''' <summary>
    ''' Screen-coordinate rectangle of the band frame now on screen, or Rectangle.Empty when none is
    ''' shown.
    ''' </summary>
    Private m_selectionBox As Rectangle
    ''' <summary>
    ''' The edge chosen by setCursor while hovering; ResizeSelection applies the drag to that one
    ''' edge.
    ''' </summary>
    Private m_resizeMode As CardObject.enumResizeMode

    Enum enumObjectType
        [Select]
        Image
        Text
        Shape
        Contact
    End Enum

    Enum enumDrawMode
        Draw
        [Select]
        Airbrush
    End Enum

    ''' <summary>
    ''' Draw makes a drag create an object, Select makes it band-select, and Airbrush makes a press
    ''' change a picture's transparency.
    ''' </summary>
    Public Property DrawMode() As enumDrawMode
        Get
            Return m_mode
        End Get
        Set(ByVal Value As enumDrawMode)
            m_mode = Value
            RaiseEvent ModeChanged(m_mode)
        End Set
    End Property

    ''' <summary>
    ''' Chooses what CreateObject builds when a Draw-mode drag is released.
    ''' </summary>
    Public Property ObjectType() As enumObjectType
        Get
            Return m_type
        End Get
        Set(ByVal Value As enumObjectType)
            m_type = Value
            If m_type = enumObjectType.Select Then
                RaiseEvent ModeChanged(enumDrawMode.Select)
            End If
        End Set
    End Property


    WithEvents m_card As CardCard
    Private m_dpix As Single
    Private m_dpiy As Single

    Public Property Selection() As CardObject
        Get
            Return m_selectedObj
        End Get
        Set(ByVal Value As CardObject)
            ' Selection frames are reversible screen lines, so drawing the old object's frame
            ' again erases it before the new one is drawn. Assigning the object already selected
            ' does nothing, so its frame is not toggled off.
            If m_selectedObj Is Nothing = False AndAlso m_selectedObj Is Value = False Then
                DrawSelectionBox()
            End If
            If m_selectedObj Is Value = False Then
                m_selectedObj = Value
                If m_selectedObj Is Nothing = False Then
                    DrawSelectionBox()
                End If
                RaiseEvent SelectionChaned()
            End If
        End Set
    End Property

    Public Sub AddObject(ByVal t As enumObjectType)
        Dim obj As CardObject
        m_type = t
        ' CreateObject builds the chosen type at (10, 10), 100 by 100, and appends it to the
        ' card's list.
        obj = CreateObject(New PointF(10, 10), New SizeF(100, 100))
        ' Only the new object is drawn onto the existing bitmap, on top of everything regardless
        ' of its layer, until the next full Draw re-sorts the list.
        Dim g As Graphics = Graphics.FromImage(picCanvas.Image)
        obj.Draw(g)
        g.Dispose()
        picCanvas.Invalidate()
        picCanvas.Refresh()
        ' Assigning through Selection draws the new object's frame on screen and raises
        ' SelectionChaned.
        Selection = obj

    End Sub

    Public Sub AddImage(ByVal in_image As Image)
        Dim newimage As CardImage
        ' The object takes the picture's own pixel size, so a 300 by 200 image gives a 300 by 200
        ' object at (10, 10).
        newimage = New CardImage(New PointF(10, 10), in_image.Size)
        newimage.Picture = in_image
        m_objects.Add(newimage)


        Dim g As Graphics = Graphics.FromImage(picCanvas.Image)
        newimage.Draw(g)
        g.Dispose()
        picCanvas.Invalidate()
        picCanvas.Refresh()
        Selection = newimage
    End Sub

    ''' <summary>
    ''' Builds the object for the current m_type and appends it to m_objects. For Select no case
    ''' matches, so the result is Nothing and nothing is added.
    ''' </summary>
    Private Function CreateObject(ByVal in_location As PointF, ByVal in_size As SizeF) As CardObject
        Select Case m_type
            Case enumObjectType.Image
                CreateObject = New CardImage(in_location, in_size)
                m_objects.Add(CreateObject)
            Case enumObjectType.Text
                CreateObject = New CardText(in_location, in_size)
                m_objects.Add(CreateObject)
            Case enumObjectType.Shape
                CreateObject = New CardShape(in_location, in_size)
                m_objects.Add(CreateObject)
            Case enumObjectType.Contact
                CreateObject = New CardContact(in_location, in_size)
                m_objects.Add(CreateObject)

        End Select
    End Function

    ''' <summary>
    ''' Rebuilds the whole picture: clears the bitmap to the back colour, paints the panel
    ''' backgrounds, then paints every object in layer order.
    ''' </summary>
    Private Sub Draw()
        Dim obj As CardObject
        Dim g As Graphics = Graphics.FromImage(picCanvas.Image)
        g.Clear(picCanvas.BackColor)
        DrawBackGround(g)

        ' CompareLayer sorts by descending Layer, so higher layers are painted first and lower
        ' layers end up on top.
        m_objects.Sort(New CompareLayer())
        For Each obj In m_objects
            obj.Draw(g)
        Next
        g.Dispose()
        ' Refresh puts the bitmap on the screen at once. The selection frame lives only on the
        ' screen, so it must be drawn after this or the repaint would wipe it.
        picCanvas.Invalidate()
        picCanvas.Refresh()
        If m_selectedObj Is Nothing = False Then
            DrawSelectionBox()
        End If
    End Sub

    Private Sub mnuText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_type = enumObjectType.Text
    End Sub

    Private Sub mnuImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_type = enumObjectType.Image
    End Sub

    Private Sub picCanvas_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCanvas.Disposed
    End Sub

    ''' <summary>
    ''' Serves two steps. With m_moveSelect set, as on the release after a move, it shifts the
    ''' selected object or every member of a band selection by the drag and ends the move. Otherwise
    ''' it decides whether the point starts a move of the current selection or makes a new band
    ''' selection.
    ''' </summary>
    Private Sub SetNewSelection(ByVal X As Integer, ByVal Y As Integer)
        Dim newSelection As CardSelection = New CardSelection
        Dim obj As CardObject
        Dim bFoundObject As Boolean = False
        If m_moveSelect Then
            If m_selectedObj Is Nothing = False Then
                If TypeOf m_selectedObj Is CardSelection Then
                    For Each obj In CType(m_selectedObj, CardSelection).SelectedObjects
                        ' Each object moves by the drag offset: an object at (30, 40) dragged from
                        ' (50, 50) to (70, 65) ends at (50, 55).
                        obj.Location = New PointF(obj.Location.X + X - m_startPoint.X, obj.Location.Y + Y - m_startPoint.Y)
                    Next
                Else
                    m_selectedObj.Location = New PointF(m_selectedObj.Location.X + X - m_startPoint.X, m_selectedObj.Location.Y + Y - m_startPoint.Y)
                End If
                Draw()
            End If
            m_moveSelect = False
        Else

            ' A press inside any member's rectangle of a band selection starts a move of the whole
            ' group.
            If TypeOf m_selectedObj Is CardSelection Then
                For Each obj In CType(m_selectedObj, CardSelection).SelectedObjects
                    Dim r As New RectangleF(obj.Location, obj.Size)
                    If r.Contains(X, Y) Then
                        m_moveSelect = True
                        bFoundObject = True
                        Exit For
                    End If
                Next

            Else
                ' A single selected object that contains the point counts as found but does not
                ' set m_moveSelect here; MouseDown's HitTest starts its move.
                If m_selectedObj Is Nothing = False AndAlso (New RectangleF(m_selectedObj.Location, m_selectedObj.Size)).Contains(X, Y) Then
                    bFoundObject = True
                End If
            End If
            If bFoundObject = False Then
                m_moveSelect = False                'create selection box
                ' The rectangle is built from m_startPoint with size (X minus start, Y minus
                ' start). Only objects whose whole rectangle lies inside it are taken.
                Dim selSize As SizeF = New SizeF(X - m_startPoint.X, Y - m_startPoint.Y)
                Dim rf As RectangleF = New RectangleF(m_startPoint, selSize)

                For Each obj In m_objects
                    Dim r As New RectangleF(obj.Location, obj.Size)
                    If rf.Contains(r) Then
                        newSelection.Add(obj)
                    End If
                Next
                If newSelection.SelectedObjects.Count > 0 Then
                    ' This writes the field directly, bypassing the Selection setter, so no
                    ' SelectionChaned is raised and Draw shows the new frames. When called from a
                    ' press, X and Y equal the press point and the band has no size, which is how
                    ' a press outside a band selection normally drops it.
                    m_selectedObj = newSelection
                Else
                    m_selectedObj = Nothing
                End If
                Draw()
            End If
        End If

    End Sub

    Private m_copiedObject As CardObject
    Private m_moveSelect As Boolean
    Dim downX As Integer
    Dim downY As Integer
    ''' <summary>
    ''' Moves the selection's outline during a drag by erasing the frame at the last offset and
    ''' drawing it at the new one. Example: pressed at (50, 50), last drawn at (60, 55), mouse now
    ''' at (70, 58): the frame at offset (10, 5) is erased and the one at (20, 8) is drawn.
    ''' </summary>
    Private Sub DrawMovingBox(ByVal x As Integer, ByVal y As Integer)
        Dim obj As CardObject
        If TypeOf m_selectedObj Is CardSelection = False Then
            DrawReversibleLines(m_selectedObj.GetMovingFramePoints(m_endX - m_startPoint.X, m_endY - m_startPoint.Y), Color.DimGray)
            m_endX = x
            m_endY = y
            DrawReversibleLines(m_selectedObj.GetMovingFramePoints(m_endX - m_startPoint.X, m_endY - m_startPoint.Y), Color.DimGray)

        Else
            ' Each member's old frame is erased and its new one drawn before m_endX and m_endY
            ' move on, so every member uses the same old offset.
            For Each obj In CType(m_selectedObj, CardSelection).SelectedObjects
                DrawReversibleLines(obj.GetMovingFramePoints(m_endX - m_startPoint.X, m_endY - m_startPoint.Y), Color.DimGray)
                DrawReversibleLines(obj.GetMovingFramePoints(x - m_startPoint.X, y - m_startPoint.Y), Color.DimGray)
            Next
            m_endX = x
            m_endY = y
        End If
    End Sub

    ''' <summary>
    ''' Toggles the selection's frames on the screen, green for the frame and red for the outside
    ''' frame, for one object or each member of a band selection. Calling it twice leaves the screen
    ''' as it was, which Selection relies on to erase.
    ''' </summary>
    Private Sub DrawSelectionBox()
        Dim obj As CardObject
        Dim pts() As Point
        If m_selectedObj Is Nothing = False Then
            If TypeOf m_selectedObj Is CardSelection Then
                For Each obj In CType(m_selectedObj, CardSelection).SelectedObjects
                    pts = obj.GetFramePoints
                    DrawReversibleLines(pts, Color.Green)
                    pts = obj.GetOutsideFramePoints
                    DrawReversibleLines(pts, Color.Red)
                Next

            Else
                pts = m_selectedObj.GetFramePoints
                DrawReversibleLines(pts, Drawing.Color.Green)
                pts = m_selectedObj.GetOutsideFramePoints
                DrawReversibleLines(pts, Drawing.Color.Red)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Joins points 0 to 4 with four lines, so it needs at least five points. The lines form a
    ''' closed frame when the fifth point repeats the first.
    ''' </summary>
    Private Sub DrawReversibleLines(ByVal points() As Point, ByVal in_color As Color)
        Dim i As Integer
        Dim pts(4) As Point
        For i = 0 To 4
            ' ControlPaint draws in screen coordinates, so canvas points are shifted into this
            ' control's client area first and then to the screen.
            pts(i) = PointToScreen(TranslatePointToScreen(points(i)))
            If i > 0 Then
                ControlPaint.DrawReversibleLine(pts(i - 1), pts(i), in_color)
            End If
        Next
    End Sub

    Private Function TranslatePointToScreen(ByVal in_point As Point) As Point
        Dim p As Point = New Point(in_point.X, in_point.Y)
        ' Adding picCanvas's position inside the control plus one pixel turns a picCanvas point
        ' into a control point.
        p.Offset(picCanvas.Left + 1, picCanvas.Top + 1)
        Return p
    End Function


    ''' <summary>
    ''' Picks the resize edge and cursor for the pointer over a single selected object. A point less
    ''' than 2 pixels from corner 0 or 2 in both axes gives the NWSE cursor with Right mode; corner
    ''' 1 or 3 gives NESW with Top mode. For example, with corner 0 at (20, 30), a pointer at (21,
    ''' 31) is a corner hit.
    ''' </summary>
    Private Sub setCursor(ByVal in_x As Integer, ByVal in_y As Integer)

        Dim framePoints() As Point = m_selectedObj.GetFramePoints()
        Dim g As New System.Drawing.Drawing2D.GraphicsPath
        Dim edgePen As New Pen(Color.Black, 4)
        g.AddLine(framePoints(0), framePoints(1))
        'is it near a corner
        If ((Math.Abs(in_x - framePoints(0).X) < 2) And (Math.Abs(in_y - framePoints(0).Y) < 2)) Or ((Math.Abs(in_x - framePoints(2).X) < 2) And (Math.Abs(in_y - framePoints(2).Y) < 2)) Then
            m_resizeMode = CardObject.enumResizeMode.Right
            Me.Cursor = Cursors.SizeNWSE
        ElseIf ((Math.Abs(in_x - framePoints(1).X) < 2) And (Math.Abs(in_y - framePoints(1).Y) < 2)) Or ((Math.Abs(in_x - framePoints(3).X) < 2) And (Math.Abs(in_y - framePoints(3).Y) < 2)) Then
            m_resizeMode = CardObject.enumResizeMode.Top
            Me.Cursor = Cursors.SizeNESW
        Else
            ' IsOutlineVisible tests the whole path with the 4-pixel pen. The edges added earlier
            ' have already missed, so each test in effect checks the newly added edge: 0-1 Top,
            ' 1-2 Right, 2-3 Bottom, 3-0 Left.
            If g.IsOutlineVisible(in_x, in_y, edgePen) Then
                m_resizeMode = CardObject.enumResizeMode.Top
                Me.Cursor = Cursors.SizeNS
            Else
                g.AddLine(framePoints(1), framePoints(2))
                If g.IsOutlineVisible(in_x, in_y, edgePen) Then
                    m_resizeMode = CardObject.enumResizeMode.Right
                    Me.Cursor = Cursors.SizeWE
                Else
                    g.AddLine(framePoints(2), framePoints(3))
                    If g.IsOutlineVisible(in_x, in_y, edgePen) Then
                        m_resizeMode = CardObject.enumResizeMode.Bottom
                        Me.Cursor = Cursors.SizeNS
                    Else
                        g.AddLine(framePoints(3), framePoints(0))
                        If g.IsOutlineVisible(in_x, in_y, edgePen) Then
                            m_resizeMode = CardObject.enumResizeMode.Left
                            Me.Cursor = Cursors.SizeWE
                        Else
                            ' The arrow means no resize; MouseDown and MouseUp read the cursor to
                            ' tell a resize from a move or a band.
                            Me.Cursor = Cursors.Arrow
                        End If
                    End If
                End If
            End If
        End If
        edgePen.Dispose()
        g.Dispose()
    End Sub

    Private Sub CardCanvas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Cursor = Cursors.Arrow
        m_card = New CardCard
        If m_card.Side = CardCard.CardSide.Outside Then
            m_objects = m_card.FrontObjects
        Else
            m_objects = m_card.BackObjects
        End If
        ' Flipping is offered only for a horizontally folded card.
        mnuFlip.Enabled = m_card.Fold = CardCard.CardLook.Horizontal
        ' The card's inches are shown at the screen's resolution; setting the size draws the card.
        Dim g As Graphics = CreateGraphics()
        ' The DPI must be known before the size assignment below, because the size-change handler
        ' multiplies the card's inches by these values.
        m_dpix = g.DpiX
        m_dpiy = g.DpiY
        g.Dispose()
        m_card.CardSize = m_card.CardSize
    End Sub

    ''' <summary>
    ''' Every press records downX and downY for the canvas menu. Airbrush mode makes the pressed
    ''' colour of the selected picture transparent. Otherwise a press on the resize cursor starts
    ''' a resize, a press inside the band selection or on an object starts a move, and a press on
    ''' empty canvas starts a band.
    ''' </summary>
    Private Sub picCanvas_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' Recorded for every button, so a right press that opens the canvas menu tells GetSide
        ' which panel was clicked.
        downX = e.X
        downY = e.Y
        If e.Button <> MouseButtons.Left Then Return
        If m_mode = enumDrawMode.Airbrush Then
            MakeTransparent(e.X, e.Y)
            Return
        End If

        m_down = True
        m_startPoint = New PointF(e.X, e.Y)
        m_endX = e.X
        m_endY = e.Y
        ' A cursor other than the arrow was set by setCursor over an edge or corner, so this press
        ' is a resize that MouseUp finishes.
        If Cursor Is Cursors.Arrow = False Then Return

        If TypeOf m_selectedObj Is CardSelection Then
            SetNewSelection(e.X, e.Y)
        End If
        If m_moveSelect = False Then
            ' HitTest returns the topmost object under the point; selecting it and setting
            ' m_moveSelect makes the following moves drag its frame.
            Dim obj As CardObject = HitTest(e.X, e.Y)
            If obj Is Nothing = False Then
                Selection = obj
                m_moveSelect = True
            End If
        End If
    End Sub

    Private Sub picCanvas_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        RaiseEvent CursorPosition(e.X, e.Y)
        If m_down = False Then
            ' Hovering over a single selected object updates the resize cursor. With a band
            ' selection or no selection the cursor stays an arrow, so no resize can start.
            If m_selectedObj Is Nothing = False AndAlso TypeOf m_selectedObj Is CardSelection = False Then
                setCursor(e.X, e.Y)
            Else
                Cursor = Cursors.Arrow
            End If
        ElseIf m_moveSelect Then
            DrawMovingBox(e.X, e.Y)
        ElseIf Cursor Is Cursors.Arrow Then
            ' The band is drawn on the screen; the one drawn before is drawn again to erase it.
            If m_selectionBox.IsEmpty = False Then
                ControlPaint.DrawReversibleFrame(m_selectionBox, Color.DimGray, FrameStyle.Dashed)
            End If
            m_endX = e.X
            m_endY = e.Y
            ' The rectangle is normalised so a drag in any direction works: a press at (80, 60)
            ' and pointer at (40, 90) give left 40, top 60, right 80, bottom 90. It is then
            ' converted to screen coordinates for DrawReversibleFrame.
            m_selectionBox = picCanvas.RectangleToScreen(Rectangle.FromLTRB(Math.Min(m_startPoint.X, m_endX), Math.Min(m_startPoint.Y, m_endY), Math.Max(m_startPoint.X, m_endX), Math.Max(m_startPoint.Y, m_endY)))
            ControlPaint.DrawReversibleFrame(m_selectionBox, Color.DimGray, FrameStyle.Dashed)
        End If
    End Sub

    ''' <summary>
    ''' Ends what the press started: a move, a resize, a new object over the band in Draw mode,
    ''' or a band selection in Select mode.
    ''' </summary>
    Private Sub picCanvas_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If m_down = False Then Return
        m_down = False
        If m_moveSelect Then
            SetNewSelection(e.X, e.Y)
        ElseIf Cursor Is Cursors.Arrow = False Then
            ' The offset runs from the press point to the release; ResizeSelection uses only the
            ' part that matches m_resizeMode.
            ResizeSelection(e.X - m_startPoint.X, e.Y - m_startPoint.Y)
        Else
            ' The band frame still on screen is drawn once more to erase it before anything else
            ' is painted.
            If m_selectionBox.IsEmpty = False Then
                ControlPaint.DrawReversibleFrame(m_selectionBox, Color.DimGray, FrameStyle.Dashed)
                m_selectionBox = Rectangle.Empty
            End If
            If m_mode = enumDrawMode.Select Then
                SetNewSelection(e.X, e.Y)
            ElseIf e.X <> m_startPoint.X OrElse e.Y <> m_startPoint.Y Then
                Dim obj As CardObject = CreateObject(New PointF(Math.Min(m_startPoint.X, e.X), Math.Min(m_startPoint.Y, e.Y)), _
                    New SizeF(Math.Abs(e.X - m_startPoint.X), Math.Abs(e.Y - m_startPoint.Y)))
                Selection = obj
                Draw()
                ' After one object is drawn, the canvas falls back to Select mode and ModeChanged
                ' tells listeners.
                DrawMode = enumDrawMode.Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the edge of the selected object that m_resizeMode names by the drag.
    ''' </summary>
    Private Sub ResizeSelection(ByVal in_dx As Single, ByVal in_dy As Single)
        With m_selectedObj
            Select Case m_resizeMode
                Case CardObject.enumResizeMode.Top
                    ' Moving the top edge keeps the bottom in place: Location.Y 40 and height 100
                    ' with a drag of 10 become 50 and 90. Left works the same way horizontally,
                    ' while Bottom and Right change only the size.
                    .Location = New PointF(.Location.X, .Location.Y + in_dy)
                    .Size = New SizeF(.Size.Width, .Size.Height - in_dy)
                Case CardObject.enumResizeMode.Bottom
                    .Size = New SizeF(.Size.Width, .Size.Height + in_dy)
                Case CardObject.enumResizeMode.Left
                    .Location = New PointF(.Location.X + in_dx, .Location.Y)
                    .Size = New SizeF(.Size.Width - in_dx, .Size.Height)
                Case CardObject.enumResizeMode.Right
                    .Size = New SizeF(.Size.Width + in_dx, .Size.Height)
            End Select
        End With
        Draw()
    End Sub

    ''' <summary>
    ''' Makes the colour of the selected picture's pixel under (in_x, in_y) transparent. The
    ''' picture is stretched over the object and turned with it.
    ''' </summary>
    Private Sub MakeTransparent(ByVal in_x As Integer, ByVal in_y As Integer)
        If TypeOf m_selectedObj Is CardImage = False Then Return
        Dim img As CardImage = CType(m_selectedObj, CardImage)
        Dim bmp As Bitmap = TryCast(img.Picture, Bitmap)
        If bmp Is Nothing Then Return

        ' Turning the click point by minus the rotation about Location undoes the object's turn,
        ' so the point can be compared with the unrotated rectangle.
        Dim pts() As PointF = {New PointF(in_x, in_y)}
        Dim turn As New Drawing2D.Matrix()
        turn.RotateAt(-img.Rotation, img.Location)
        turn.TransformPoints(pts)
        ' Scales from object units to bitmap pixels. Example: Location (10, 10), size 100 by 50, a
        ' 200 by 100 bitmap, no rotation, click at (60, 35): px = 50 * 200 / 100 = 100 and py = 25
        ' * 100 / 50 = 50.
        Dim px As Integer = Math.Floor((pts(0).X - img.Location.X) * bmp.Width / img.Size.Width)
        Dim py As Integer = Math.Floor((pts(0).Y - img.Location.Y) * bmp.Height / img.Size.Height)
        ' A click outside the picture gives indexes out of range and changes nothing.
        If px >= 0 AndAlso px < bmp.Width AndAlso py >= 0 AndAlso py < bmp.Height Then
            ' Bitmap.MakeTransparent clears every pixel of that colour in the picture, not only
            ' the clicked one, and changes the bitmap in place.
            bmp.MakeTransparent(bmp.GetPixel(px, py))
            Draw()
        End If
    End Sub

    ''' <summary>
    ''' picCanvas paints the card from its own image; the control has nothing more to paint.
    ''' </summary>
    Private Sub CardCanvas_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Any Update from the selected object repaints the whole canvas; updates from objects that are
    ''' not selected are not heard here.
    ''' </summary>
    Private Sub m_selectedObj_Update() Handles m_selectedObj.Update
        Draw()
    End Sub

    ''' <summary>
    ''' Returns the topmost object whose region contains the point, or Nothing when none does or the
    ''' list is not set yet.
    ''' </summary>
    Public Function HitTest(ByVal x As Single, ByVal y As Single) As CardObject
        If m_objects Is Nothing = False Then
            Dim obj As CardObject
            m_objects.Sort(New CompareLayer())
            ' Reversing the descending layer order puts first the lowest layer, which is painted
            ' last and so lies on top. The list stays in this order until the next sort.
            m_objects.Reverse()
            For Each obj In m_objects
                ' The object's region is tested rather than its rectangle, so the region's shape
                ' decides the hit.
                If obj.GetRegion.IsVisible(x, y) Then
                    Return obj
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Removes a single selected object. A band selection is not itself in m_objects, so Remove
    ''' finds nothing for it, whereas Delete removes its members.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If m_selectedObj Is Nothing = False Then
            m_objects.Remove(m_selectedObj)
            Selection = Nothing
            Draw()
        End If
    End Sub

    Private Sub mnuPopup_Popup(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub mnuShape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        m_type = enumObjectType.Shape
    End Sub

    ''' <summary>
    ''' Draws one side's objects onto the given Graphics in layer order, at their canvas
    ''' coordinates, without backgrounds, outline or frames. The card's list is sorted in place.
    ''' </summary>
    Public Sub Print(ByVal in_graphics As Graphics, ByVal in_side As CardCard.CardSide)
        Dim obj As CardObject
        Dim arr As ArrayList
        If in_side = CardCard.CardSide.Outside Then
            arr = m_card.FrontObjects
        Else
            arr = m_card.BackObjects
        End If
        arr.Sort(New CompareLayer())
        For Each obj In arr
            obj.Draw(in_graphics)
        Next
    End Sub

    Public ReadOnly Property Card() As CardCard
        Get
            Return m_card
        End Get
    End Property

    Private Sub CardCanvas_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

    End Sub

    Private Sub MenuItem2_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        m_type = enumObjectType.Contact

    End Sub

    Private Sub m_card_CardSizeChange() Handles m_card.CardSizeChange
        ' The card's size in inches times the screen DPI gives the canvas in pixels; for example,
        ' 5 by 7 inches at 96 DPI gives 480 by 672.
        picCanvas.Width = m_card.ScreenSize.Width * m_dpix
        picCanvas.Height = m_card.ScreenSize.Height * m_dpiy
        Dim oldImage As Image = picCanvas.Image
        ' The new bitmap is set before the old one is disposed, so picCanvas never holds a
        ' disposed image.
        picCanvas.Image = New Bitmap(picCanvas.Width, picCanvas.Height)
        If oldImage Is Nothing = False Then
            oldImage.Dispose()
        End If

        ' The list is taken again because the side or the whole card may have changed.
        If m_card.Side = CardCard.CardSide.Outside Then
            m_objects = m_card.FrontObjects
        Else
            m_objects = m_card.BackObjects
        End If
        mnuFlip.Enabled = m_card.Fold = CardCard.CardLook.Horizontal
        Draw()
        Refresh()
    End Sub

    ''' <summary>
    ''' Paints the dashed card outline and the fold line on each repaint of picCanvas, over its
    ''' bitmap, so neither is ever part of the bitmap or of what Print draws.
    ''' </summary>
    Private Sub picCanvas_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picCanvas.Paint
        ' Any exception while painting is caught and ignored, so a repaint never throws.
        Try
            Dim cardPen As New Pen(Color.Black)
            cardPen.DashStyle = Drawing2D.DashStyle.Dash
            cardPen.Width = 2

            e.Graphics.DrawRectangle(cardPen, New Rectangle(1, 1, m_card.ScreenSize.Width * m_dpix - 4, m_card.ScreenSize.Height * m_dpiy - 4))
            cardPen.Width = 1
            Select Case m_card.Fold
                Case CardCard.CardLook.None
                Case CardCard.CardLook.Horizontal
                    ' The fold line runs across the middle for a horizontal fold and down the
                    ' middle for a vertical one, at the same halves that GetSide and
                    ' DrawBackGround use.
                    e.Graphics.DrawLine(cardPen, 0, m_card.ScreenSize.Height * m_dpiy / 2, m_card.ScreenSize.Width * m_dpix, m_card.ScreenSize.Height * m_dpiy / 2)
                Case CardCard.CardLook.Vertical

                    e.Graphics.DrawLine(cardPen, m_card.ScreenSize.Width * m_dpix / 2, 0, m_card.ScreenSize.Width * m_dpix / 2, m_card.ScreenSize.Height * m_dpiy)

            End Select
            cardPen.Dispose()

        Catch x As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Deletes the selection from the current side, either each member of a band selection or the
    ''' single object. Setting Selection to Nothing erases its frame and raises SelectionChaned.
    ''' </summary>
    Public Sub Delete()
        If m_selectedObj Is Nothing = False Then
            If TypeOf m_selectedObj Is CardSelection Then
                For Each obj As CardObject In CType(m_selectedObj, CardSelection).SelectedObjects
                    m_objects.Remove(obj)
                Next
            Else
                m_objects.Remove(m_selectedObj)
            End If
            Selection = Nothing
            Draw()
        End If
    End Sub

    ''' <summary>
    ''' Only the reference is stored; Clone makes the copy at paste time, so changes made to the
    ''' object after Copy show up in the paste.
    ''' </summary>
    Public Sub Copy()
        m_copiedObject = m_selectedObj
    End Sub

    Public Sub Paste()
        If m_copiedObject Is Nothing = False Then
            Dim obj As CardObject = m_copiedObject.Clone
            ' Every paste lands at (10, 10), so repeated pastes stack on top of each other. The
            ' objects of a band selection go onto the card moved together so that their smallest
            ' X and Y are 10; the selection itself goes on no list.
            If TypeOf obj Is CardSelection Then
                Dim item As CardObject
                ' Example: members at (40, 70) and (90, 50) give minX 40 and minY 50, so they land
                ' at (10, 30) and (60, 10) and keep their spacing.
                Dim minX As Single = Single.MaxValue, minY As Single = Single.MaxValue
                For Each item In CType(obj, CardSelection).SelectedObjects
                    minX = Math.Min(minX, item.Location.X)
                    minY = Math.Min(minY, item.Location.Y)
                Next
                For Each item In CType(obj, CardSelection).SelectedObjects
                    item.Location = New PointF(item.Location.X + 10 - minX, item.Location.Y + 10 - minY)
                    m_objects.Add(item)
                Next
            Else
                obj.Location = New PointF(10, 10)
                m_objects.Add(obj)
            End If
            Selection = obj
            Draw()
        End If
    End Sub

    Private m_name As String
    ''' <summary>
    ''' Saves only when a name was set by Save(name), LoadFile or NewFile; otherwise nothing
    ''' happens.
    ''' </summary>
    Public Sub Save()
        If m_name Is Nothing = False AndAlso m_name <> "" Then
            m_card.SaveAs(m_name)
        End If
    End Sub

    ''' <summary>
    ''' Remembers the name, so later calls to Save() write to the same file.
    ''' </summary>
    Public Sub Save(ByVal in_fileName As String)
        m_card.SaveAs(in_fileName)
        m_name = in_fileName
    End Sub

    ''' <summary>
    ''' Only a single selected shape is saved; any other selection is ignored.
    ''' </summary>
    Public Sub SaveShape(ByVal in_fileName As String)
        If TypeOf m_selectedObj Is CardShape Then
            CType(m_selectedObj, CardShape).Save(in_fileName)
        End If
    End Sub

    Public Sub LoadFile(ByVal in_fileName As String)
        'open file; a file that is no card leaves the current card as it was
        Dim card As CardCard = CardCard.Load(in_fileName)
        If card Is Nothing = False Then
            m_card = card
            m_name = in_fileName
            ' m_card is WithEvents, so assigning the size to itself raises CardSizeChange on the
            ' new card. That resizes the canvas, takes the new side's object list and redraws.
            m_card.CardSize = m_card.CardSize
            Draw()
            ' The field is cleared directly, so no frame is erased through Selection, and the
            ' event is raised by hand below.
            m_selectedObj = Nothing
            mnuFlip.Enabled = m_card.Fold = CardCard.CardLook.Horizontal
            RaiseEvent SelectionChaned()
        End If
    End Sub

    Public Sub NewFile()
        m_card = New CardCard

        If m_card Is Nothing = False Then
            ' A fresh card gets this default file name, so Save() works without asking for one.
            m_name = "untitled.mcp"
            ' The same self-assignment as in LoadFile, resizing and redrawing the canvas for the
            ' new card.
            m_card.CardSize = m_card.CardSize
            Draw()
            m_selectedObj = Nothing
            RaiseEvent SelectionChaned()
            mnuFlip.Enabled = m_card.Fold = CardCard.CardLook.Horizontal
        End If
    End Sub
    Private Sub picCanvas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCanvas.Click

    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Copy()
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Delete()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPaste.Click
        Paste()
    End Sub

    Private Sub mnuAddBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddBackground.Click
        If OpenFileDialog1.ShowDialog() <> DialogResult.Cancel AndAlso OpenFileDialog1.FileName <> "" Then
            Try
                ' Image.FromFile throws on a missing or unreadable file, and the Catch leaves the
                ' card as it was.
                Dim backimage As Image = Image.FromFile(OpenFileDialog1.FileName)
                If backimage Is Nothing = False Then
                    ' GetSide uses the press that opened the menu to choose which panel's
                    ' background is set.
                    Select Case GetSide()
                        Case 1
                            m_card.Background1 = backimage
                        Case 2
                            m_card.Background2 = backimage
                        Case 3
                            m_card.Background3 = backimage
                        Case 4
                            m_card.Background4 = backimage

                    End Select

                End If
            Catch x As Exception

            End Try

            Draw()
        End If
    End Sub


    ''' <summary>
    ''' Numbers the panels 1 and 4 for the outside and 2 and 3 for the inside. Without a fold only 1
    ''' (outside) or 4 (inside) is used; with a fold the top or left half gives 1 or 2 and the other
    ''' half gives 4 or 3. Example: horizontal fold, canvas 600 high, press at Y 250 on the inside
    ''' gives 2.
    ''' </summary>
    Private Function GetSide() As Integer
        Dim side As Integer = 1
        Select Case m_card.Fold
            Case CardCard.CardLook.None
                If m_card.Side = CardCard.CardSide.Inside Then
                    side = 4
                Else
                    side = 1
                End If
            Case CardCard.CardLook.Horizontal
                If m_card.Side = CardCard.CardSide.Inside Then
                    If downY < (picCanvas.Height / 2) Then
                        side = 2
                    Else
                        side = 3
                    End If
                Else
                    If downY < (picCanvas.Height / 2) Then
                        side = 1
                    Else
                        side = 4
                    End If
                End If

            Case CardCard.CardLook.Vertical
                If m_card.Side = CardCard.CardSide.Inside Then
                    If downX < (picCanvas.Width / 2) Then
                        side = 2
                    Else
                        side = 3
                    End If
                Else
                    If downX < (picCanvas.Width / 2) Then
                        side = 1
                    Else
                        side = 4
                    End If
                End If

        End Select
        Return side
    End Function

    ''' <summary>
    ''' Clears the background of the panel under the last press, chosen as in GetSide.
    ''' </summary>
    Private Sub mnuRemoveBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemoveBackground.Click
        Select Case GetSide()
            Case 1
                m_card.Background1 = Nothing
            Case 2
                m_card.Background2 = Nothing
            Case 3
                m_card.Background3 = Nothing
            Case 4
                m_card.Background4 = Nothing

        End Select
        Draw()
    End Sub

    ''' <summary>
    ''' Stretches each background over its panel with the same numbering as GetSide: the whole
    ''' canvas without a fold, a half with one. Where an image is missing, the back colour cleared
    ''' by Draw shows.
    ''' </summary>
    Private Sub DrawBackGround(ByVal g As Graphics)


        Select Case m_card.Fold
            Case CardCard.CardLook.None
                If m_card.Side = CardCard.CardSide.Inside And Not m_card.Background4 Is Nothing Then
                    g.DrawImage(m_card.Background4, New Rectangle(0, 0, picCanvas.Width, picCanvas.Height))
                End If
                If m_card.Side = CardCard.CardSide.Outside And Not m_card.Background1 Is Nothing Then
                    g.DrawImage(m_card.Background1, New Rectangle(0, 0, picCanvas.Width, picCanvas.Height))
                End If
            Case CardCard.CardLook.Horizontal
                If m_card.Side = CardCard.CardSide.Inside And Not m_card.Background2 Is Nothing Then
                    g.DrawImage(m_card.Background2, New Rectangle(0, 0, picCanvas.Width, picCanvas.Height / 2))
                End If
                If m_card.Side = CardCard.CardSide.Inside And Not m_card.Background3 Is Nothing Then
                    g.DrawImage(m_card.Background3, New Rectangle(0, picCanvas.Height / 2, picCanvas.Width, picCanvas.Height / 2))
                End If
                If m_card.Side = CardCard.CardSide.Outside And Not m_card.Background1 Is Nothing Then
                    g.DrawImage(m_card.Background1, New Rectangle(0, 0, picCanvas.Width, picCanvas.Height / 2))
                End If
                If m_card.Side = CardCard.CardSide.Outside And Not m_card.Background4 Is Nothing Then
                    g.DrawImage(m_card.Background4, New Rectangle(0, picCanvas.Height / 2, picCanvas.Width, picCanvas.Height / 2))
                End If

            Case CardCard.CardLook.Vertical
                If m_card.Side = CardCard.CardSide.Inside And Not m_card.Background2 Is Nothing Then
                    g.DrawImage(m_card.Background2, New Rectangle(0, 0, picCanvas.Width / 2, picCanvas.Height))
                End If
                If m_card.Side = CardCard.CardSide.Inside And Not m_card.Background3 Is Nothing Then
                    g.DrawImage(m_card.Background3, New Rectangle(picCanvas.Width / 2, 0, picCanvas.Width / 2, picCanvas.Height))
                End If
                If m_card.Side = CardCard.CardSide.Outside And Not m_card.Background1 Is Nothing Then
                    g.DrawImage(m_card.Background1, New Rectangle(0, 0, picCanvas.Width / 2, picCanvas.Height))
                End If
                If m_card.Side = CardCard.CardSide.Outside And Not m_card.Background4 Is Nothing Then
                    g.DrawImage(m_card.Background4, New Rectangle(picCanvas.Width / 2, 0, picCanvas.Width / 2, picCanvas.Height))
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Orders objects by descending Layer: layers 1, 3 and 2 sort as 3, 2, 1, so Draw paints layer
    ''' 1 last, on top.
    ''' </summary>
    Private Class CompareLayer
        Implements IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Return CType(y, CardObject).Layer.CompareTo(CType(x, CardObject).Layer)
        End Function
    End Class
End Class
