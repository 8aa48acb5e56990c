Imports Jallavik.Framework
Imports Jallavik.Framework.App

Namespace Core.UI
Public Class ucDocRelazioneRiquadri

    ''' <summary>
    ''' Runs after InitializeComponent, otherwise Me.Controls is still empty and no font gets fixed.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().
        If BaseApp.DesignMode = False Then
            ' Fa in modo che le varie parti della form rispettino il VisualInherit
            BaseApp.FixDefaultFont(Me.Controls)
        End If

    End Sub

End Class
End Namespace
