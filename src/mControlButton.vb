Namespace TheConnector
    ''' <summary>
    ''' The caption box of a borderless form, docked right on its title bar: from the right, a box
    ''' for each of StateClose ("X"), StateMaximize and StateMinimize ("_") that is True. The box
    ''' under the mouse is filled with AccentColor; a click closes, maximizes or restores, or
    ''' minimizes the form.
    ''' </summary>
    Public Class mControlButton
        Inherits Control

        Public Enum ColorSchemes
            Light
            Dark
        End Enum

        ''' <summary>
        ''' Each box is 30 pixels wide. BoxHeight is also the fixed height of the whole control.
        ''' </summary>
        Private Const BoxWidth As Integer = 30
        Private Const BoxHeight As Integer = 25
        Private _ColorScheme As ColorSchemes
        ''' <summary>
        ''' Holds the glyph of the box under the mouse, or Nothing. OnPaint matches it against each
        ''' glyph.
        ''' </summary>
        Private HotBox As String

        Public Property AccentColor As Color = Color.Silver
        Public Property StateClose As Boolean = True
        Public Property StateMaximize As Boolean = True
        Public Property StateMinimize As Boolean = True

        ' Choosing a scheme sets its colours; each can still be set after it.
        Public Property ColorScheme As ColorSchemes
            Get
                Return _ColorScheme
            End Get
            Set(ByVal value As ColorSchemes)
                _ColorScheme = value
                ' Any value other than Dark gets the light colours.
                If value = ColorSchemes.Dark Then
                    BackColor = Color.FromArgb(40, 40, 40)
                    ForeColor = Color.White
                    AccentColor = Color.FromArgb(60, 60, 60)
                Else
                    BackColor = Color.WhiteSmoke
                    ForeColor = Color.Black
                    AccentColor = Color.Silver
                End If
                ' The new colours only show through OnPaint.
                Invalidate()
            End Set
        End Property

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>
        ''' The list runs from right to left, so index 0 is the rightmost box. The order is always
        ''' close, maximize, minimize. A box turned off leaves no gap, and the boxes after it move
        ''' right.
        ''' </summary>
        Private Function Boxes() As List(Of String)
            Dim Shown As New List(Of String)
            If StateClose Then Shown.Add("X")
            If StateMaximize Then Shown.Add("□")
            If StateMinimize Then Shown.Add("_")
            Return Shown
        End Function

        Private Function BoxAt(ByVal x As Integer) As String
            Dim Shown As List(Of String) = Boxes()
            ' Index counts boxes from the right edge. With Width 90 and all three boxes shown, x =
            ' 75 gives (89 - 75) \ 30 = 0, which is "X", and x = 10 gives 79 \ 30 = 2, which is
            ' "_". With only close shown, x = 40 gives 1, which is past the list, so the result is
            ' Nothing. Integer division rounds toward zero, so a slightly negative x would still
            ' give an index in range; the explicit x < 0 check rejects it.
            Dim Index As Integer = (Width - 1 - x) \ BoxWidth
            If x < 0 OrElse Index >= Shown.Count Then Return Nothing
            Return Shown(Index)
        End Function

        ' Docked right, the box keeps the title bar's height rather than its parent's.
        Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, width, BoxHeight, specified)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            Dim Shown As List(Of String) = Boxes()
            For i = 0 To Shown.Count - 1
                ' Box i spans from Width - (i + 1) * 30 to Width - i * 30; with Width 90, i = 0
                ' covers 60 to 90. This is the same layout BoxAt inverts, so the filled box is the
                ' one a click hits.
                Dim Box As New Rectangle(Width - (i + 1) * BoxWidth, 0, BoxWidth, Height)
                ' Every glyph is non-empty, so a HotBox of Nothing fills no box.
                If Shown(i) = HotBox Then
                    Using Hot As New SolidBrush(AccentColor)
                        e.Graphics.FillRectangle(Hot, Box)
                    End Using
                End If
                TextRenderer.DrawText(e.Graphics, Shown(i), Font, Box, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            HotBox = BoxAt(e.X)
            ' Repainting on each move lets the fill follow the mouse from box to box.
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            ' Clearing HotBox here stops a box staying filled once the mouse has left the control.
            HotBox = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim Owner As Form = FindForm()
            ' This uses the same BoxAt as the hover fill. A click outside every box gives Nothing,
            ' matches no case and does nothing.
            Select Case BoxAt(e.X)
                Case "X"
                    Owner.Close()
                Case "□"
                    ' The middle box toggles between maximized and normal.
                    Owner.WindowState = If(Owner.WindowState = FormWindowState.Maximized, FormWindowState.Normal, FormWindowState.Maximized)
                Case "_"
                    Owner.WindowState = FormWindowState.Minimized
            End Select
        End Sub
    End Class
End Namespace
