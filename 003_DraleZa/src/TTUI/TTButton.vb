' Paints a standard Button, then covers it with a translucent HighlightColor wash while Selected
' is set, or while Highlight is on and the mouse is over it. A click on a Toggleable button flips
' Selected before the Click handlers run, then opens DropDownContextMenuStrip, if one is set,
' under the button.
Namespace Global.TTUI
    ''' <summary>
    ''' The program's rounded button. The designer sets its look; a toggleable button keeps
    ''' Selected between clicks, and Highlight paints HighlightColor while the mouse is over it.
    ''' </summary>
    Public Class TTButton
        Inherits Button

        ''' <summary>
        ''' Each change of this flag repaints at once, so the wash follows the mouse.
        ''' </summary>
        Private _hover As Boolean

        Public Property AntiAlias As Boolean
        Public Property AsHyperlink As Boolean
        Public Property AutoAdjustImageColor As Boolean
        Public Property DrawBGColor As Boolean
        Public Property Highlight As Boolean
        Public Property Selected As Boolean
        Public Property ShowFocus As Boolean
        Public Property Toggleable As Boolean
        Public Property UseDarkStyle As Boolean
        Public Property UseTPStyle As Boolean
        Public Property BorderColor As Color
        Public Property HighlightColor As Color
        Public Property ButtonAlpha As Integer = 255
        Public Property CornerRadius As Integer
        Public Property DefaultImageColor As Common.DefaultImageColor
        Public Property DropDownContextMenuStrip As ContextMenuStrip

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            If Toggleable Then Selected = Not Selected
            MyBase.OnClick(e)
            ' The menu's top-left corner goes to the button's bottom-left: x 0, y Height.
            If DropDownContextMenuStrip IsNot Nothing Then DropDownContextMenuStrip.Show(Me, 0, Height)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _hover = True : Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _hover = False : Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
            MyBase.OnPaint(pevent)
            If (Highlight AndAlso _hover) OrElse Selected Then
                ' Integer division takes a third of ButtonAlpha, so the default 255 gives alpha
                ' 85. A ButtonAlpha above 767 makes FromArgb throw.
                Using b As New SolidBrush(Color.FromArgb(ButtonAlpha \ 3, HighlightColor))
                    pevent.Graphics.FillRectangle(b, ClientRectangle)
                End Using
            End If
        End Sub
    End Class
End Namespace
