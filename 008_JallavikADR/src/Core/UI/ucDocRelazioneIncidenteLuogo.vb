' At run time, gives the event date and time controls a parenthesised, localised placeholder,
' first through cCueBannerEditControlWindowsVista.SetCueBanner and, when that returns False,
' through a ucCustomPaintTextBox wrapper that paints the text itself.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI

Namespace Core.UI
Partial Public Class ucDocRelazioneIncidenteLuogo

    ''' <summary>
    ''' Stays Nothing unless the fallback wrapper for comdtEvento is created in New;
    ''' cusdtEventoOrario follows the same rule.
    ''' </summary>
    Private cusdtEvento As ucCustomPaintTextBox
    Private cusdtEventoOrario As ucCustomPaintTextBox
    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Skipped in the designer, so no font fixing or placeholders run there.
        If Framework.App.BaseApp.DesignMode = False Then
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)
            ' Each localised label is wrapped in parentheses, e.g. "Data dell'evento" gives "(Data
            ' dell'evento)" if GetString returns it unchanged.
            Dim frmCueBanner As String = "({0})"

            Dim cueBanner As String = String.Format(frmCueBanner, Framework.App.BaseApp.GetString("Data dell'evento"))

            If cCueBannerEditControlWindowsVista.SetCueBanner(Me.comdtEvento, cueBanner) = False Then
                cusdtEvento = New ucCustomPaintTextBox(Me.comdtEvento)
                cusdtEvento.ShadowText = cueBanner
                cusdtEvento.GetDateTimeValueFromDefaultProperty = False
            End If

            cueBanner = String.Format(frmCueBanner, Framework.App.BaseApp.GetString("Orario dell'evento"))

            If cCueBannerEditControlWindowsVista.SetCueBanner(Me.comdtEventoOrario, cueBanner) = False Then
                cusdtEventoOrario = New ucCustomPaintTextBox(Me.comdtEventoOrario)
                cusdtEventoOrario.ShadowText = cueBanner
                cusdtEventoOrario.GetDateTimeValueFromDefaultProperty = False
            End If
        End If
    End Sub

End Class
End Namespace
