' Builds the control's layout, then applies the application's default font to its child controls
' when not in design mode.
Imports System.Windows.Forms
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Sharp

Namespace Core.UI
Public Class ucDocRelazioneIncidenteCauseConseguenze

    ''' <summary>
    ''' The font fix must come after InitializeComponent, which fills Me.Controls.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Initialize del UserControl.
        If BaseApp.DesignMode = False Then BaseApp.FixDefaultFont(Me.Controls)

    End Sub

End Class
End Namespace
