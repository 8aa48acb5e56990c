' A user control that gives each of its nine date input controls a localized hint text in
' parentheses. The constructor builds the designer layout, applies the application's default font
' and then, for each date control, first tries the native cue banner via
' cCueBannerEditControlWindowsVista.SetCueBanner. Only when that call returns False does it wrap
' the control in a ucCustomPaintTextBox that paints the same text itself. Each wrapper is kept in
' its own private field.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI

Namespace Core.UI
Public Class ucDocRelazioneFirme

#Region "Shadow Text"

    ''' <summary>
    ''' Each field is assigned only when the native cue banner could not be set for its control, so
    ''' any of them can still be Nothing after construction.
    ''' </summary>
    Private cusdtInizioMandato As ucCustomPaintTextBox
    Private cusdtInizioCFP As ucCustomPaintTextBox
    Private cusdtScadenzaCFP As ucCustomPaintTextBox
    Private cusdtDoc As ucCustomPaintTextBox
    Private cusdtInizio As ucCustomPaintTextBox
    Private cusdtFine As ucCustomPaintTextBox
    Private cusdtScadenza As ucCustomPaintTextBox
    Private cusdtConsegna As ucCustomPaintTextBox
    Private cusdtRicevuta As ucCustomPaintTextBox


#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If BaseApp.DesignMode = True Then Exit Sub
        BaseApp.FixDefaultFont(Me.Controls)

        Dim shadowText As String
        ' Every hint uses this format. For example, if BaseApp.GetString returns "Data di fine",
        ' the hint becomes "(Data di fine)".
        Dim txtFormat As String = "({0})"

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data di nomina del Consulente"))
        ' Each block follows the same pattern: the custom-painted wrapper is created only as a
        ' fallback when SetCueBanner reports failure, so a control never receives both kinds of
        ' hint.
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comB_dtInizioMandato, shadowText)) = False Then
            Me.cusdtInizioMandato = New ucCustomPaintTextBox(Me.comB_dtInizioMandato)
            Me.cusdtInizioMandato.ShadowText = shadowText
            ' Every wrapper created here gets GetDateTimeValueFromDefaultProperty set to False,
            ' right after its ShadowText.
            Me.cusdtInizioMandato.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data di rilascio del Certificato"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comB_dtInizio, shadowText)) = False Then
            ' The field names do not match the control names here: cusdtInizioCFP wraps
            ' comB_dtInizio, and cusdtScadenzaCFP below wraps comB_dtScadenza.
            Me.cusdtInizioCFP = New ucCustomPaintTextBox(Me.comB_dtInizio)
            Me.cusdtInizioCFP.ShadowText = shadowText
            Me.cusdtInizioCFP.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data di scadenza del Certificato"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comB_dtScadenza, shadowText)) = False Then
            Me.cusdtScadenzaCFP = New ucCustomPaintTextBox(Me.comB_dtScadenza)
            Me.cusdtScadenzaCFP.ShadowText = shadowText
            Me.cusdtScadenzaCFP.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data della Relazione ADR"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comDoc_dtDoc, shadowText)) = False Then
            ' The document date control comDoc_dtDoc follows the same fallback as the comB_
            ' controls.
            Me.cusdtDoc = New ucCustomPaintTextBox(Me.comDoc_dtDoc)
            Me.cusdtDoc.ShadowText = shadowText
            Me.cusdtDoc.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data di inizio"))
        ' The remaining five controls use the comC_ prefix and are handled in the same way as
        ' those above.
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comC_dtInizio, shadowText)) = False Then
            Me.cusdtInizio = New ucCustomPaintTextBox(Me.comC_dtInizio)
            Me.cusdtInizio.ShadowText = shadowText
            Me.cusdtInizio.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data di fine"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comC_dtFine, shadowText)) = False Then
            Me.cusdtFine = New ucCustomPaintTextBox(Me.comC_dtFine)
            Me.cusdtFine.ShadowText = shadowText
            Me.cusdtFine.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data conservazione"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comC_dtScadenza, shadowText)) = False Then
            Me.cusdtScadenza = New ucCustomPaintTextBox(Me.comC_dtScadenza)
            Me.cusdtScadenza.ShadowText = shadowText
            Me.cusdtScadenza.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data consegna direzione"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comC_dtConsegnaDirezione, shadowText)) = False Then
            Me.cusdtConsegna = New ucCustomPaintTextBox(Me.comC_dtConsegnaDirezione)
            Me.cusdtConsegna.ShadowText = shadowText
            Me.cusdtConsegna.GetDateTimeValueFromDefaultProperty = False
        End If

        shadowText = String.Format(txtFormat, BaseApp.GetString("Data della ricevuta"))
        If (cCueBannerEditControlWindowsVista.SetCueBanner(comC_dtRicevuta, shadowText)) = False Then
            ' The last fallback also ends the constructor, so nothing else is configured after the
            ' hints are in place.
            Me.cusdtRicevuta = New ucCustomPaintTextBox(Me.comC_dtRicevuta)
            Me.cusdtRicevuta.ShadowText = shadowText
            Me.cusdtRicevuta.GetDateTimeValueFromDefaultProperty = False
        End If


    End Sub

End Class
End Namespace
