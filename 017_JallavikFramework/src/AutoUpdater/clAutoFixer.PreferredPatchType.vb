' PreferredPatchType, which absAutoFixer asks of every autofixer, for the SQL autofixer.
Namespace Jallavik.Framework.AutoUpdater

    Partial Public Class clAutoFixer

        ''' <summary>The patches this autofixer runs: the SQL ones.</summary>
        Protected Overrides ReadOnly Property PreferredPatchType As Type
            Get
                Return GetType(Core.absPatchSQL)
            End Get
        End Property

    End Class

End Namespace
