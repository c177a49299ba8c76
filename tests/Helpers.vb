Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows Form1 as the program does and raises mouse events on a control as the control does.
''' </summary>
Module Helpers

    Function ShowForm1() As Form1
        Dim form As New Form1()
        form.StartPosition = FormStartPosition.Manual
        form.Location = New Point(0, 0)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Sub Mouse(ByVal in_control As Control, ByVal in_event As String, ByVal in_x As Integer, ByVal in_y As Integer, Optional ByVal in_button As MouseButtons = MouseButtons.Left)
        Dim args As New MouseEventArgs(in_button, 1, in_x, in_y, 0)
        GetType(Control).GetMethod("On" & in_event, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(in_control, New Object() {args})
    End Sub

    ''' <summary>
    ''' A press at the first point, a move to each point after it, and a release at the last.
    ''' </summary>
    Sub Drag(ByVal in_control As Control, ByVal ParamArray in_points() As Point)
        Mouse(in_control, "MouseDown", in_points(0).X, in_points(0).Y)
        For Each p As Point In in_points
            Mouse(in_control, "MouseMove", p.X, p.Y)
        Next
        Dim last As Point = in_points(in_points.Length - 1)
        Mouse(in_control, "MouseUp", last.X, last.Y)
    End Sub

    Sub ClickToolButton(ByVal in_form As Form1, ByVal in_index As Integer)
        Dim args As New ToolBarButtonClickEventArgs(in_form.ToolBar1.Buttons(in_index))
        GetType(ToolBar).GetMethod("OnButtonClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(in_form.ToolBar1, New Object() {args})
    End Sub

    Function CanvasImage(ByVal in_form As Form1) As Bitmap
        Return CType(in_form.CardCanvas1.picCanvas.Image, Bitmap)
    End Function

    ''' <summary>
    ''' Whether a pixel of in_image within in_area lies near in_colour.
    ''' </summary>
    Function HasColour(ByVal in_image As Bitmap, ByVal in_colour As Color, Optional ByVal in_area As Rectangle = Nothing) As Boolean
        If in_area.IsEmpty Then in_area = New Rectangle(Point.Empty, in_image.Size)
        For x As Integer = in_area.Left To in_area.Right - 1
            For y As Integer = in_area.Top To in_area.Bottom - 1
                Dim c As Color = in_image.GetPixel(x, y)
                If Math.Abs(CInt(c.R) - in_colour.R) + Math.Abs(CInt(c.G) - in_colour.G) + Math.Abs(CInt(c.B) - in_colour.B) < 60 Then Return True
            Next
        Next
        Return False
    End Function
End Module
