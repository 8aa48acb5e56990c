' Missing type of the first commit, written from its callers (clAutoFixer, clAutoFixerEF): the log
' areas they write to, as the text the global logger files the entries under.
Namespace Sql.AutoFixer.Core

    Public NotInheritable Class enApplicationLogs
        Private Sub New()
        End Sub

        ''' <summary>The autofixers and their patches ("Autofix", as the patches write it).</summary>
        Public Const Autofix As String = "Autofix"
    End Class

End Namespace
