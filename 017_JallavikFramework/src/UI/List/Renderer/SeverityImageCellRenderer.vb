' Draws a cell whose aspect value is a severity number, showing the matching image and text taken
' from clGlobalLogger. Render paints the background, then the image and text, which the overrides
' below supply.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.UI.List.Renderer

    ''' <summary>
    ''' Renderizado que utiliza un número (del 0 al 4) para determinar la imagen de severidad 
    ''' a mostrar.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SeverityImageCellRenderer
        Inherits BrightIdeasSoftware.BaseRenderer

        ''' <summary>
        ''' Constructor del renderizador
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
        End Sub

        Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            Try
                MyBase.DrawBackground(g, r)
                MyBase.DrawImageAndText(g, r)
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Hands back the image itself as the selector rather than an index or key.
        ''' </summary>
        Protected Overrides Function GetImageSelector() As Object
            Return Me.GetImage()
        End Function

        Protected Overrides Function GetImage() As Image
            ' IsNumeric lets through strings and fractions, so an aspect of "2.6" passes and CByte
            ' rounds it to 3. Values outside 0 to 255 make CByte throw.
            If MyBase.Aspect IsNot Nothing AndAlso IsNumeric(MyBase.Aspect) Then
                Return clGlobalLogger.SeverityPictureSize16(CByte(MyBase.Aspect))
            Else
                ' A null or non-numeric aspect gives no image.
                Return Nothing
            End If
        End Function

        Protected Overrides Function GetText() As String
            If MyBase.Aspect IsNot Nothing AndAlso IsNumeric(MyBase.Aspect) Then
                Return clGlobalLogger.SeverityString(CByte(MyBase.Aspect))
            Else
                ' Without a numeric aspect the cell shows empty text.
                Return String.Empty
            End If
        End Function

    End Class

End Namespace
