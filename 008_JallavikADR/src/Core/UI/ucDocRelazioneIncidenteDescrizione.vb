Imports System.Windows.Forms
Imports Jallavik.Framework.App

Namespace Core.UI
Public Class ucDocRelazioneIncidenteDescrizione
    Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Must follow InitializeComponent, which fills Me.Controls; skipped in design mode.
        If BaseApp.DesignMode = False Then BaseApp.FixDefaultFont(Me.Controls)
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
    End Sub

End Class
End Namespace
