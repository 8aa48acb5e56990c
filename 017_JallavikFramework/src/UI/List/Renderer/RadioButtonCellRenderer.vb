#Region " Imports "

Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles

#End Region

Namespace Jallavik.Framework.UI.List.Renderer

    ''' <summary>
    ''' Renderizador del tipo RadioButton.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RadioButtonCellRenderer
        Inherits BrightIdeasSoftware.BaseRenderer

        ''' <summary>
        ''' Constructor del renderizador
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Procedimiento de renderizado que sobrescribe el procedimiento original.
        ''' </summary>
        ''' <param name="g">Objeto gráfico del <see cref="Jallavik.Framework.UI.List.DataListView"/></param>
        ''' <param name="r">Rectángulo donde se realizará el renderizado.</param>
        ''' <remarks></remarks>
        Public Overrides Sub Render(ByVal g As Graphics, ByVal r As Rectangle)
            ' No se necesita chequear si hay que dibujar el fondo.
            MyBase.DrawBackground(g, r)

            ' Placeholder only; every branch below overwrites it.
            Dim RadioButtonState As RadioButtonState = RadioButtonState.UncheckedNormal

            ' Calculamos el estado del check.
            If MyBase.ListView.Enabled Then
                Dim cliked As Boolean = False

                ' The glyph follows row selection, not the cell's aspect value.
                If MyBase.IsItemSelected Then
                    RadioButtonState = If(cliked, RadioButtonState.CheckedHot, RadioButtonState.CheckedNormal)
                Else
                    RadioButtonState = If(cliked, RadioButtonState.UncheckedHot, RadioButtonState.UncheckedNormal)
                End If
            Else
                ' A disabled list still shows which row is selected, using the disabled glyphs.
                RadioButtonState = If(MyBase.IsItemSelected, RadioButtonState.CheckedDisabled, RadioButtonState.UncheckedDisabled)
            End If

            ' Calculamos los desplazamientos para centrar el check.
            Dim radioButtonSize As Size = RadioButtonRenderer.GetGlyphSize(g, RadioButtonState)
            ' Integer division centres the glyph and drops an odd pixel. For example, a 50-pixel
            ' cell with a 13-pixel glyph gives 18. A cell narrower than the glyph gives a negative
            ' offset, so the glyph overhangs the cell.
            Dim dx As Integer = (r.Width - radioButtonSize.Width) \ 2
            Dim dy As Integer = (r.Height - radioButtonSize.Height) \ 2

            ' Calculamos la posición donde se renderizará el check.
            Dim controlRect As New Point(r.Location.X + dx, r.Location.Y + dy)

            RadioButtonRenderer.DrawRadioButton(g, controlRect, RadioButtonState)
        End Sub

    End Class

End Namespace
