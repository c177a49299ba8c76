' A tiny movable crosshair form that, in capture mode, lets the user drag out a screen region and
' then grab it. A mouse press records the start point in screen coordinates, and each move shifts
' the form by the pointer delta. In capture mode, each move also erases and redraws an XOR dashed
' frame from the start point to the pointer. Releasing the button opens the context menu, whose
' items erase that frame and then close the form, raise InsertImage with a bitmap of the region,
' or save it as JPEG. Ctrl+S toggles capture mode.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class Form2
    ''' <summary>
    ''' lastX and lastY hold the previous pointer position in screen coordinates, serving both as
    ''' the drag reference and as the corner of the frame currently on screen.
    ''' </summary>
    Dim lastX As Integer
    Dim lastY As Integer
    Dim isDown As Boolean
    Dim startPoint As Point
    Private m_captureMode As Boolean
    ''' <summary>
    ''' Set only by the Capture and Save menu items, and exposed through Rect.
    ''' </summary>
    Private captureRect As Rectangle
    Public Event InsertImage(ByVal in_image As Image)

    Private Sub Form2_KeyDown(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyClass.KeyDown
        If (e.Control = True And e.KeyCode = Keys.S) Then
            CaptureMode = Not CaptureMode
            Me.Invalidate()
        End If
    End Sub

    Public Property CaptureMode() As Boolean
        Get
            Return m_captureMode
        End Get
        Set(ByVal Value As Boolean)
            ' The tooltip text is switched here so it always matches the current mode, whoever
            ' sets the property.
            m_captureMode = Value
            If (Not m_captureMode) Then
                ToolTip1.SetToolTip(Me, "Press ctl-s to enter capture mode")
            Else
                ToolTip1.SetToolTip(Me, "Drag to capture the region")
            End If
        End Set
    End Property

    Public ReadOnly Property Rect() As Rectangle
        Get
            Return captureRect
        End Get
    End Property

    Private Sub Form2_Load(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form is sized to 28x28 pixels, the area Form2_Paint draws its crosshair icon into.
        Me.Height = 28
        Me.Width = 28
    End Sub

    Private Sub Form2_MouseDown(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseDown
        ' Screen coordinates are used because the form itself moves during the drag, so client
        ' coordinates would drift under the pointer.
        startPoint = Me.PointToScreen(e.Location)
        lastX = Me.PointToScreen(e.Location).X
        lastY = Me.PointToScreen(e.Location).Y
        isDown = True
    End Sub

    Private Sub Form2_MouseMove(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseMove
        If isDown Then
            Dim currentPoint As Point
            currentPoint = Me.PointToScreen(e.Location)
            ' The form follows the cursor, so a pointer move from (100,100) to (110,95) shifts the
            ' form 10 pixels right and 5 up.
            Me.Top = Me.Top + (currentPoint.Y - lastY)
            Me.Left = Me.Left + (currentPoint.X - lastX)
            If (CaptureMode = True) Then
                Dim p1 As Point
                Dim p2 As Point
                Dim myRect As Rectangle
                p1 = startPoint
                p2 = New Point(lastX, lastY)
                ' DrawReversibleFrame XORs the screen, so redrawing the previous rectangle erases
                ' it; this must happen before lastX and lastY are updated.
                myRect = New Rectangle(p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y)
                ControlPaint.DrawReversibleFrame(myRect, Color.DimGray, FrameStyle.Dashed)
                lastX = currentPoint.X
                lastY = currentPoint.Y
                p2 = New Point(lastX, lastY)
                myRect = New Rectangle(p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y)
                ControlPaint.DrawReversibleFrame(myRect, Color.DimGray, FrameStyle.Dashed)
            Else
                lastX = currentPoint.X
                lastY = currentPoint.Y
            End If
        End If
    End Sub

    Private Sub Form2_MouseUp(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyClass.MouseUp
        isDown = False
        If (CaptureMode) Then
            ' e is in client coordinates, so adding Left and Top places the menu at the release
            ' point on screen.
            Me.ContextMenuStrip.Show(e.X + Me.Left, e.Y + Me.Top)
        End If
    End Sub

    Private Sub Form2_Paint(ByVal sender As Object, _
           ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyClass.Paint
        Dim myPen As Pen
        e.Graphics.SmoothingMode = SmoothingMode.HighQuality
        If (CaptureMode) Then
            ' Only this newly created pen is disposed at the end; Pens.Black is a shared stock
            ' pen.
            myPen = New Pen(Color.Red, 2)
        Else
            myPen = Pens.Black
        End If
        ' For a 28x28 form, this gives an ellipse at (3,3) sized 20x20, an arc box at (7,7) sized
        ' 12x12 sweeping 270 degrees from 90, and crosshair lines at 14.
        e.Graphics.DrawEllipse(myPen, New Rectangle(3, 3, Me.Width - 8, Me.Height - 8))
        e.Graphics.DrawArc(myPen, _
            New Rectangle(Me.Width / 4, _
            Me.Height / 4, _
            Me.Width / 2 - 2, _
            Me.Height / 2 - 2), 90, 270)
        e.Graphics.DrawLine(myPen, 0, Me.Height \ 2, _
                Me.Width, Me.Height \ 2)
        e.Graphics.DrawLine(myPen, Me.Width \ 2, 0, _
                Me.Width \ 2, Me.Height)
        If (CaptureMode) Then
            myPen.Dispose()
        End If
    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, _
            ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles ContextMenuStrip1.Opening
    End Sub

    Private Sub ToolStripMenuCancel_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles ToolStripMenuCancel.Click
        Dim p1 As Point
        Dim p2 As Point
        Dim myRect As Rectangle
        p1 = startPoint
        p2 = New Point(lastX, lastY)
        ' This rectangle is built exactly as in the move handler, so the XOR erases the frame that
        ' was actually drawn.
        myRect = New Rectangle(p1.X, p1.Y, p2.X - p1.X, p2.Y - p1.Y)
        ControlPaint.DrawReversibleFrame(myRect, _
            Color.DimGray, FrameStyle.Dashed)
        CaptureMode = False
        Me.Invalidate()
        Me.Close()
    End Sub

    Private Sub ToolStripMenuCapture_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles ToolStripMenuCapture.Click
        Dim p1 As Point
        Dim p2 As Point
        Dim myRect As Rectangle
        p1 = startPoint
        p2 = New Point(lastX, lastY)
        ' The selection may have been dragged up or to the left of its start.
        myRect = Rectangle.FromLTRB(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Max(p1.X, p2.X), Math.Max(p1.Y, p2.Y))
        ' The dashed frame is erased before the desktop is read, so it is left out of the captured
        ' bitmap.
        ControlPaint.DrawReversibleFrame(myRect, Color.DimGray, _
            FrameStyle.Dashed)
        CaptureMode = False
        captureRect = myRect
        ToolTip1.Hide(Me)
        Dim myScreen As New ScreenShot.ScreenCapture
        Dim myImage As Bitmap = myScreen.CaptureDeskTopRectangle(myRect, myRect.Width, myRect.Height)
        ' Unlike Cancel, the form stays open after handing the bitmap to InsertImage subscribers.
        RaiseEvent InsertImage(myImage)
        Me.Invalidate()
    End Sub

    Private Sub ToolStripMenuSave_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles ToolStripMenuSave.Click
        Dim p1 As Point
        Dim p2 As Point
        Dim myRect As Rectangle
        p1 = startPoint
        p2 = New Point(lastX, lastY)
        ' The selection may have been dragged up or to the left of its start.
        myRect = Rectangle.FromLTRB(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Max(p1.X, p2.X), Math.Max(p1.Y, p2.Y))
        ControlPaint.DrawReversibleFrame(myRect, Color.DimGray, _
            FrameStyle.Dashed)
        CaptureMode = False
        captureRect = myRect
        ToolTip1.Hide(Me)
        Dim myScreen As New ScreenShot.ScreenCapture
        Dim myImage As Bitmap = _
             myScreen.CaptureDeskTopRectangle(myRect, _
                myRect.Width, myRect.Height)
        ' The image is written only when the dialog returns OK with a non-empty name, and always
        ' as JPEG, whatever extension the name has.
        If (SaveFileDialog1.ShowDialog() = DialogResult.OK AndAlso SaveFileDialog1.FileName <> "") Then
            myImage.Save(SaveFileDialog1.FileName, _
                   Imaging.ImageFormat.Jpeg)
        End If
        Me.Invalidate()
    End Sub

End Class
