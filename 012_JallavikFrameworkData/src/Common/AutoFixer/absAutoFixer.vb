' The autofixer base that this part's
' clAutoFixer and clAutoFixerEF, 010's frmFixProgress and IAutoFixerProgress name. The work stands
' in 017's Jallavik.Framework.AutoUpdater.Core.absAutoFixer; this is the same base under the
' namespace of this part.
Imports Jallavik.Framework.Data.Sql

Namespace Common.AutoFixer

    Public MustInherit Class absAutoFixer
        Inherits Global.Jallavik.Framework.AutoUpdater.Core.absAutoFixer

        Protected Sub New(ByRef cParentNew As clConnectionManager)
            MyBase.New(cParentNew)
        End Sub

    End Class

End Namespace
