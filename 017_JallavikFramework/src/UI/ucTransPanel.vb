' A panel that lets what lies behind it show through (008's home window keeps one over its
' background).
Namespace Jallavik.Framework.UI

    ''' <summary>A panel with a transparent background.</summary>
    Public Class ucTransPanel
        Inherits Panel

        Public Sub New()
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Me.BackColor = Color.Transparent
        End Sub

    End Class

End Namespace
