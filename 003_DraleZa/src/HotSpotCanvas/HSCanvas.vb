' Shows an image scaled to fit the control and centred, and outlines each HotSpotRectangle of the
' group on it, drawing the selected one in red. Rectangles stay in image coordinates. ImageScale
' supplies the one scale and offset that OnPaint uses to map image to screen and that ToImage
' reverses to map mouse to image. A mouse press selects the topmost shape under the cursor and
' starts a drag, a move shifts it by the mouse delta, and a release ends the drag. The mouse
' handlers, HandleKeyDown and OnPaint all share _selected.
Imports Lorvonia.TTSessionLibrary

Namespace Global.HotSpotCanvas
    ''' <summary>
    ''' Shows a hot-spot image with the rectangles of one region group, in image coordinates, and
    ''' lets the user add, select, move, resize and delete them with the mouse and the keyboard.
    ''' </summary>
    Public Class HSCanvas
        Inherits Panel

        Private _areas As New HotSpotGroup()
        Private _image As Image
        ''' <summary>
        ''' Index into _areas.Shapes, or -1 for none. It is reset to -1 whenever the group is
        ''' replaced or a shape is deleted.
        ''' </summary>
        Private _selected As Integer = -1
        ''' <summary>
        ''' Last mouse position in image coordinates during a drag, Nothing otherwise.
        ''' </summary>
        Private _dragFrom As PointF?

        Public Sub New()
            DoubleBuffered = True
        End Sub

        ''' <summary>The regions; setting Nothing leaves an empty group.</summary>
        Public Property Areas As HotSpotGroup
            Get
                Return _areas
            End Get
            Set(ByVal value As HotSpotGroup)
                ' Storing an empty group instead of Nothing lets every member read Shapes without
                ' a null check.
                _areas = If(value, New HotSpotGroup())
                _selected = -1
                Invalidate()
            End Set
        End Property

        Public Property HotSpotImage As Image
            Get
                Return _image
            End Get
            Set(ByVal value As Image)
                _image = value
                Invalidate()
            End Set
        End Property

        Public Sub LoadData(ByVal image As Image, ByVal group As HotSpotGroup)
            HotSpotImage = image
            Areas = group
        End Sub

        ''' <summary>Adds a rectangle a quarter of the image's size at its centre and selects it.</summary>
        Public Sub InsertArea()
            ' For an 800x600 image the new rectangle gets arguments 300, 225, 500, 375. Without an
            ' image it uses 100 units, giving 37.5, 37.5, 62.5, 62.5.
            Dim w As Single = If(_image Is Nothing, 100, _image.Width), h As Single = If(_image Is Nothing, 100, _image.Height)
            _areas.Shapes.Add(New HotSpotRectangle(w * 3 / 8, h * 3 / 8, w * 5 / 8, h * 5 / 8))
            _selected = _areas.Shapes.Count - 1
            Invalidate()
        End Sub

        ''' <summary>
        ''' Delete removes the selected rectangle, Tab selects the next, arrows move it (with Shift by
        ''' 10 pixels, with Ctrl they resize it). True when the key was used.
        ''' </summary>
        Public Function HandleKeyDown(ByVal sender As Object, ByVal key As Keys, ByVal shift As Boolean, ByVal ctrl As Boolean, ByVal alt As Boolean) As Boolean
            If alt OrElse _areas.Shapes.Count = 0 Then Return False
            If key = Keys.Tab Then
                ' Wraps around: from -1 it goes to 0, and with 3 shapes it goes from 2 back to 0.
                _selected = (_selected + 1) Mod _areas.Shapes.Count
                Invalidate()
                Return True
            End If
            ' With no selection or a non-rectangle shape this is Nothing, and the key is reported
            ' unused.
            Dim rect As HotSpotRectangle = TryCast(If(_selected >= 0, _areas.Shapes(_selected), Nothing), HotSpotRectangle)
            If rect Is Nothing Then Return False
            Dim stepSize As Single = If(shift, 10, 1)
            Dim dx As Single = 0, dy As Single = 0
            Select Case key
                Case Keys.Delete
                    _areas.Shapes.RemoveAt(_selected)
                    _selected = -1
                    Invalidate()
                    Return True
                Case Keys.Left : dx = -stepSize
                Case Keys.Right : dx = stepSize
                Case Keys.Up : dy = -stepSize
                Case Keys.Down : dy = stepSize
                Case Else : Return False
            End Select
            Dim b As RectangleF = rect.Bounds
            If ctrl Then
                ' Ctrl resizes from the top-left corner and keeps each side at least 1. For
                ' example, width 3 with Ctrl+Shift+Left becomes Max(1, -7) = 1.
                rect.Bounds = New RectangleF(b.X, b.Y, Math.Max(1, b.Width + dx), Math.Max(1, b.Height + dy))
            Else
                rect.Bounds = New RectangleF(b.X + dx, b.Y + dy, b.Width, b.Height)
            End If
            Invalidate()
            Return True
        End Function

        ''' <summary>The scale and offset that fit the image into the control.</summary>
        Private Function ImageScale(ByRef offset As PointF) As Single
            ' Without an image, image and control coordinates coincide.
            If _image Is Nothing Then offset = PointF.Empty : Return 1
            ' The smaller ratio makes the whole image fit. A 400x400 control and an 800x600 image
            ' give s = Min(0.5, 0.667) = 0.5 and offset (0, 50).
            Dim s As Single = Math.Min(ClientSize.Width / CSng(_image.Width), ClientSize.Height / CSng(_image.Height))
            offset = New PointF((ClientSize.Width - _image.Width * s) / 2, (ClientSize.Height - _image.Height * s) / 2)
            Return s
        End Function

        Private Function ToImage(ByVal p As Point) As PointF
            Dim offset As PointF
            Dim s As Single = ImageScale(offset)
            ' Reverses OnPaint's mapping. With s 0.5 and offset (0, 50), a click at (100, 150)
            ' becomes (200, 200).
            Return New PointF((p.X - offset.X) / s, (p.Y - offset.Y) / s)
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim p As PointF = ToImage(e.Location)
            ' The last containing shape is the one drawn on top. Clicking empty space gives -1,
            ' which deselects.
            _selected = _areas.Shapes.FindLastIndex(Function(s) s.ContainsPoint(p))
            _dragFrom = If(_selected >= 0, p, CType(Nothing, PointF?))
            ' Takes focus so that following key presses go to this control.
            Focus()
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim rect As HotSpotRectangle = TryCast(If(_selected >= 0 AndAlso _dragFrom.HasValue, _areas.Shapes(_selected), Nothing), HotSpotRectangle)
            If rect Is Nothing Then Return
            Dim p As PointF = ToImage(e.Location)
            Dim b As RectangleF = rect.Bounds
            ' Moves the rectangle by the delta since the previous event, then stores p, so
            ' successive moves add up to the total mouse travel.
            rect.Bounds = New RectangleF(b.X + p.X - _dragFrom.Value.X, b.Y + p.Y - _dragFrom.Value.Y, b.Width, b.Height)
            _dragFrom = p
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _dragFrom = Nothing
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim offset As PointF
            Dim s As Single = ImageScale(offset)
            If _image IsNot Nothing Then e.Graphics.DrawImage(_image, offset.X, offset.Y, _image.Width * s, _image.Height * s)
            For i As Integer = 0 To _areas.Shapes.Count - 1
                Dim rect As HotSpotRectangle = TryCast(_areas.Shapes(i), HotSpotRectangle)
                If rect Is Nothing Then Continue For
                Using pen As New Pen(If(i = _selected, Color.Red, Color.Blue), 2)
                    ' Uses the same scale and offset that ToImage reverses, so drawn outlines line
                    ' up with hit tests.
                    e.Graphics.DrawRectangle(pen, offset.X + rect.Bounds.X * s, offset.Y + rect.Bounds.Y * s, rect.Bounds.Width * s, rect.Bounds.Height * s)
                End Using
            Next
        End Sub
    End Class
End Namespace
