' The autofixers and patches name their
' log area through it; clAutoFixer writes the same area as "Autofix".
Namespace Jallavik.Framework.Core.Log

    ''' <summary>Names of log areas shared by several classes.</summary>
    Public NotInheritable Class enGlobalLoggerSubject
        Private Sub New()
        End Sub

        Public Const Autofix As String = "Autofix"
    End Class

End Namespace
