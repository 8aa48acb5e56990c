' The log areas that clAutoFixer and clAutoFixerEF write to, as the text the global logger files the
' entries under.
Namespace Sql.AutoFixer.Core

    Public NotInheritable Class enApplicationLogs
        Private Sub New()
        End Sub

        ''' <summary>The autofixers and their patches ("Autofix", as the patches write it).</summary>
        Public Const Autofix As String = "Autofix"
    End Class

End Namespace
