' Paints a ProgressBar itself: the native bar background when available, then a themed solid fill
' proportional to Value over Maximum.
Imports System.Drawing.Drawing2D
Imports Jallavik.Framework.App

Namespace Jallavik.Framework.UI
Public Class ucCustomProgressBar
    Inherits ProgressBar

    Private brBrush As SolidBrush = Nothing
    ''' <summary>
    ''' Starts as ForeColor and, outside design mode, becomes ThemeMan's Bar colour when a ThemeMan
    ''' exists.
    ''' </summary>
    Private colColour As Color = New Color()

    Public Sub New()
        MyBase.New()
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        colColour = ForeColor
        If Not BaseApp.DesignMode Then
            If BaseApp.Current.ThemeMan IsNot Nothing Then colColour = BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.Bar)
        End If
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Try
            ' The brush is cached and recreated only when the colour changes.
            If brBrush Is Nothing OrElse brBrush.Color <> colColour Then
                If brBrush IsNot Nothing Then brBrush.Dispose()
                brBrush = New SolidBrush(colColour)
            End If

            Dim rectBar As Rectangle = New Rectangle(0, 0, Width, Height)
            If ProgressBarRenderer.IsSupported Then ProgressBarRenderer.DrawHorizontalBar(e.Graphics, rectBar)
            ' With Width 200, Value 50 and Maximum 100 the fill is 96 pixels wide, drawn from x 2,
            ' leaving a 2-pixel inset.
            rectBar.Width = CInt(rectBar.Width * CDbl(CDbl(Value) / CDbl(Maximum))) - 4
            rectBar.Height -= 4
            e.Graphics.FillRectangle(brBrush, 2, 2, rectBar.Width, rectBar.Height)

        Catch ex As Exception
            ' On any failure, such as a Maximum of 0, the default ProgressBar painting is used.
            MyBase.OnPaint(e)
        End Try
    End Sub

End Class
End Namespace
