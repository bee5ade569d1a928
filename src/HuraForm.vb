Namespace TheConnector.hurawindows
    ''' <summary>
    ''' The themed window of a borderless form: docked to fill it, it paints its body in BackColor,
    ''' a title bar holding Text in ForeColor, and a frame in AccentColor. With AllowMove, dragging
    ''' the title bar moves the form.
    ''' </summary>
    Public Class HuraForm
        Inherits ContainerControl

        Public Enum ColorSchemes
            Light
            Dark
        End Enum

        ''' <summary>
        ''' The title band is 30 pixels high. The text is drawn in it, the divider line sits at y =
        ''' 30, and only a press with Y below 30 starts a drag.
        ''' </summary>
        Private Const TitleHeight As Integer = 30
        ''' <summary>
        ''' Holds the press point in control coordinates while a drag runs, and Nothing otherwise.
        ''' </summary>
        Private DragStart As Point?

        Public Property AccentColor As Color = Color.DimGray
        Public Property AllowMove As Boolean = True

        Public Property ColorScheme As ColorSchemes

        Public Sub New()
            ' With UserPaint and AllPaintingInWmPaint, OnPaint does all the drawing. ResizeRedraw
            ' repaints the whole control on a resize, so the frame follows the new size.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            TextRenderer.DrawText(e.Graphics, Text, Font, New Rectangle(8, 0, Width - 16, TitleHeight), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            Using Frame As New Pen(AccentColor, 2)
                ' The outline is inset by 1 because the 2-pixel pen is centred on it.
                e.Graphics.DrawRectangle(Frame, 1, 1, Width - 2, Height - 2)
                e.Graphics.DrawLine(Frame, 0, TitleHeight, Width, TitleHeight)
            End Using
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            ' The title text is only drawn in OnPaint, so a new Text needs a repaint.
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If AllowMove AndAlso e.Button = MouseButtons.Left AndAlso e.Y < TitleHeight Then DragStart = e.Location
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If DragStart.HasValue Then
                Dim Owner As Form = FindForm()
                ' Example: a press at (100, 10) followed by a move to (105, 12) shifts the form by
                ' (+5, +2). Moving the form puts the pressed point back under the cursor, so each
                ' move applies only the new offset.
                Owner.Location = New Point(Owner.Left + e.X - DragStart.Value.X, Owner.Top + e.Y - DragStart.Value.Y)
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ' Releasing any button ends the drag.
            DragStart = Nothing
        End Sub
    End Class
End Namespace
