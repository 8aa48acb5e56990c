' Builds the designer layout first, so Controls is populated before BaseApp.FixDefaultFont runs
' outside BaseApp.DesignMode.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI

Namespace Core.UI
Public Class ucDocRelazioneIncidenteTrasportatore
    Public Sub New()
        InitializeComponent()
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Controls)
        End If
    End Sub
End Class
End Namespace
