' The fields that the members of the two panels (cplPanDivHomeSessions.desktop.vb, cplpanDivMac.desktop.vb) use
' and their files do not declare.
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Datasets

Namespace UI.Panels

    Partial Public Class panDivHomeSessions

        Private cCurrentUser As clUtente
        ''' <summary>The page server, which builds the sessions' buttons.</summary>
        Private cEngine As clNavajoFakeWebServer

    End Class

    Partial Public Class panDivMac

        ''' <summary>The language table that the labels are read from, as 005's previews and documents read it.</summary>
        Protected Const LANG_FORMULA As String = "LocalReportFormula"

        Private rowCurrent As cemfuDataSet.MacchinaRow
        ''' <summary>The page server, which writes the panels' images and links (the derived panels use it too).</summary>
        Protected cEngine As clNavajoFakeWebServer

    End Class

End Namespace
