' Used by frmAnimatedForm: the control that
' turns its form into a shaped, per-pixel transparent window showing a picture. Windows does that
' with a layered window, which is not to be had here: this stand-in shows the picture on the form,
' makes the picture's fully transparent pixels see-through (TransparencyKey) and applies the
' opacity; it also lets the form be dragged by the picture.
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.AlphaForm

    Public Class AlphaFormTransformer
        Inherits Panel

        Private Shared ReadOnly colKey As Color = Color.FromArgb(255, 1, 254, 3)
        Private ptDragStart As Point
        Private boDragging As Boolean
        Private dtLastMove As DateTime

        Public Sub New()
            Me.DoubleBuffered = True
            Me.BackgroundImageLayout = ImageLayout.None
        End Sub

        ''' <summary>Milliseconds between two moves of the form while it is dragged.</summary>
        <DefaultValue(0UI)>
        Public Property DragSleep As UInteger

        ''' <summary>Shows the picture on the form with that opacity (0 to 255).</summary>
        Public Sub TransformForm(ByVal opacity As Byte)
            Dim frm As Form = Me.FindForm()
            If frm Is Nothing Then Return
            frm.TransparencyKey = colKey
            Me.BackColor = colKey
            frm.BackColor = colKey
            frm.Opacity = opacity / 255.0
            Me.Invalidate()
        End Sub

        ''' <summary>Replaces the picture (the second argument, a picture of the form's controls, is not used here) and applies the opacity.</summary>
        Public Sub UpdateSkin(ByVal bmpSkin As Bitmap, ByVal bmpControls As Bitmap, ByVal opacity As Byte)
            Me.BackgroundImage = bmpSkin
            TransformForm(opacity)
        End Sub

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            e.Graphics.Clear(Me.BackColor)
            If Me.BackgroundImage IsNot Nothing Then e.Graphics.DrawImage(Me.BackgroundImage, 0, 0, Me.BackgroundImage.Width, Me.BackgroundImage.Height)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = MouseButtons.Left Then
                boDragging = True
                ptDragStart = e.Location
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim frm As Form = Me.FindForm()
            If boDragging AndAlso frm IsNot Nothing AndAlso (DateTime.Now - dtLastMove).TotalMilliseconds >= DragSleep Then
                frm.Location = New Point(frm.Left + e.X - ptDragStart.X, frm.Top + e.Y - ptDragStart.Y)
                dtLastMove = DateTime.Now
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            boDragging = False
        End Sub

    End Class

End Namespace
