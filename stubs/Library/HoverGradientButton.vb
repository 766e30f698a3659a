' Picks the gradient's two colours from the mouse state on each repaint: click colours while a
' button is down, hover colours while the pointer is over it, else the back colours. The mouse
' handlers set those flags and invalidate the control, and leaving it clears both. The image and
' the text are centred over the gradient, and the hover or normal border is drawn only when its
' flag is set.
Imports System.Drawing.Drawing2D

' Stand-in for the Lybra.Forms.Controls.HoverGradientButton control: a Button that paints a
' two-colour gradient, its border and its image. It is not the control's own code.
Namespace Lybra.Forms.Controls

    Public Class HoverGradientButton
        Inherits Button

        Private _hover As Boolean
        Private _pressed As Boolean

        Public Property BackColor1 As Color = Color.Gray
        Public Property BackColor2 As Color = Color.DimGray
        Public Property HoverColor1 As Color = Color.Gray
        Public Property HoverColor2 As Color = Color.DimGray
        Public Property ClickColor1 As Color = Color.DimGray
        Public Property ClickColor2 As Color = Color.Gray
        Public Property SelectedColor1 As Color
        Public Property SelectedColor2 As Color
        Public Property SelectedHoverColor1 As Color
        Public Property SelectedHoverColor2 As Color
        Public Property BorderNormal As Boolean
        Public Property BorderHover As Boolean
        Public Property BorderNormalColor As Color = Color.Black
        Public Property BorderHoverColor As Color = Color.Black
        Public Property BorderSelectedColor As Color

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            _hover = True
            Invalidate()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            _hover = False
            _pressed = False
            Invalidate()
            MyBase.OnMouseLeave(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            _pressed = True
            Invalidate()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            _pressed = False
            Invalidate()
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim rect As Rectangle = ClientRectangle
            If rect.Width < 1 OrElse rect.Height < 1 Then Return
            Dim c1 As Color = BackColor1
            Dim c2 As Color = BackColor2
            If _pressed Then
                c1 = ClickColor1
                c2 = ClickColor2
            ElseIf _hover Then
                c1 = HoverColor1
                c2 = HoverColor2
            End If
            Using brush As New LinearGradientBrush(rect, c1, c2, LinearGradientMode.Vertical)
                e.Graphics.FillRectangle(brush, rect)
            End Using
            If Image IsNot Nothing Then
                e.Graphics.DrawImage(Image, (rect.Width - Image.Width) \ 2, (rect.Height - Image.Height) \ 2, Image.Width, Image.Height)
            End If
            If Text <> "" Then
                TextRenderer.DrawText(e.Graphics, Text, Font, rect, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
            If (_hover AndAlso BorderHover) OrElse (Not _hover AndAlso BorderNormal) Then
                Using pen As New Pen(If(_hover, BorderHoverColor, BorderNormalColor))
                    e.Graphics.DrawRectangle(pen, 0, 0, rect.Width - 1, rect.Height - 1)
                End Using
            End If
        End Sub
    End Class

End Namespace
