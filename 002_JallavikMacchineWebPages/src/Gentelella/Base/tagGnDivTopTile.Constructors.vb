' The full constructor that the other constructors of tagGnDivTopTile (and the tile widgets) end in.
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Events
Imports Jallavik.Macchine.Web.Pages.Gentelella.Core.Enums

Namespace Gentelella.Base

    Partial Public Class tagGnDivTopTile

        ''' <summary>
        ''' A tile stat column (a quarter of the row on large screens, half on small ones) holding
        ''' icon, count, header and note; built at once through proInit.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As tagBsDivRow,
                       ByVal iIconNEW As enSymbolsAwesome,
                       ByVal sCountNEW As String,
                       ByVal sHeaderNEW As String,
                       ByVal sSmallNEW As String,
                       deleValueProviderNEW As BsTagValueProviderEventHandler(Of String),
                       uURLNEW As System.Uri)

            MyBase.New(New enBsColSize() {enBsColSize.col_lg_3, enBsColSize.col_md_3, enBsColSize.col_sm_6}, cParentTagNEW, "animated flipInY")
            iIcon = iIconNEW
            sCount = sCountNEW
            sHeader = sHeaderNEW
            sSmall = sSmallNEW
            deleValueProvider = deleValueProviderNEW
            uURL = uURLNEW
            proInit()

        End Sub

    End Class

End Namespace
