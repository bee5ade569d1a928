''' <summary>
''' The buttons of SentList: a button with an inner border in InnerBorderColor, filled with
''' GlowColor while the mouse is over it.
''' </summary>
Public Class MyButton
    Inherits Button

    Private Glowing As Boolean

    Public Property GlowColor As Color = Color.Gold
    Public Property InnerBorderColor As Color = Color.Black

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        Glowing = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        Glowing = False
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Glowing Then
            e.Graphics.Clear(GlowColor)
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End If
        Using InnerBorder As New Pen(InnerBorderColor)
            e.Graphics.DrawRectangle(InnerBorder, 2, 2, Width - 5, Height - 5)
        End Using
    End Sub
End Class
