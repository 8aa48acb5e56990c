' The fields of tagTopNavbar, which its properties, task handlers and constructor use.
Imports Jallavik.ADR.Web.Core.Bootstrap.Components
Imports Jallavik.ADR.Web.Pages.AdminLTE.Base
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Core

Namespace UI.Bars

    Partial Public Class tagTopNavbar

        ''' <summary>
        ''' The name of the scheduler task that downloads the news (008's clRSSNewsDownloader),
        ''' which keeps them in the global object "RSSNewsDownloader.Items".
        ''' </summary>
        Private Const TASK_NAME As String = "RSSNewsDownloader"

        Private cScheduler As clTaskScheduler
        Private cTask As clTaskWrapper
        Private cUser As Global.Jallavik.Framework.Users.clUtente
        Private cEngine As clNavajoFakeWebServer
        Private cTagBadge As tagBsSpanBadge(Of Integer)
        Private cTagNewsDropDown As tagAdDivDropDown(Of clNavajoTagCollection)
        Private tableMenuLayout As DataTable
        Private sResourceTutteNotizie As String
        Private sResourceNoNotizie As String
        Private disposedValue As Boolean

    End Class

End Namespace
