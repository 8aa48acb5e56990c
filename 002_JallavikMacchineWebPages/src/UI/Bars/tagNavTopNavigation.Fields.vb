' The fields of tagNavTopNavigation that its members use and tagNavTopNavigation.vb does not
' declare (TASK_NAME and disposedValue stand in the other version, tagNavTopNavigation.OtherVersion.vb).
Imports Jallavik.Framework.UI.Navajo

Namespace UI.Bars

Partial Public Class tagNavTopNavigation

    ''' <summary>
    ''' The name of the scheduler task that downloads the news (005's clRssNewsDownloader), which
    ''' keeps them in the global object "RSSNewsDownloader.Items"; the badge and the news list read
    ''' them from there, and the bar refreshes when the task ends.
    ''' </summary>
    Private Const TASK_NAME As String = "RSSNewsDownloader"

    ''' <summary>The page server, which builds the bar's links and refreshes its badge and news.</summary>
    Private cEngine As clNavajoFakeWebServer

    Private disposedValue As Boolean = False

    ''' <summary>The configuration key (system user's, then current user's) of the bar's custom links.</summary>
    Private Const CFG_NAVTOP_CUSTOMLINKS As String = "navajo.fws.config.navtop.customlinks"

End Class

End Namespace
