' ApplyStyle, with which the forms ask the application for its look: the theme manager paints the
' form's title controls.
Namespace Jallavik.Framework.App

    Partial Public MustInherit Class BaseApp

        ''' <summary>Applies the current theme to the form (nothing when the program has no theme manager).</summary>
        Public Overridable Sub ApplyStyle(ByVal frm As Control)
            If Me.ThemeMan IsNot Nothing AndAlso frm IsNot Nothing Then Me.ThemeMan.ApplyApplicationStyle(frm)
        End Sub

    End Class

End Namespace
