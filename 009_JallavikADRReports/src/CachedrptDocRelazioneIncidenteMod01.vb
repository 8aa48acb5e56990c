' Makes rptDocRelazioneIncidenteMod01 available to Crystal Reports caching: the engine reads the
' fixed cache settings below, calls CreateReport for a fresh document and asks
' GetCustomizedCacheKey for a key.
Option Strict On
<Global.System.Drawing.ToolboxBitmap(GetType(Global.CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
 Public Class CachedrptDocRelazioneIncidenteMod01
     Inherits Global.System.ComponentModel.Component
     Implements Global.CrystalDecisions.ReportSource.ICachedReport

     ''' <summary>
     ''' The setter discards its value, so this always reports True.
     ''' </summary>
     Public Overridable Property IsCacheable() As Boolean Implements Global.CrystalDecisions.ReportSource.ICachedReport.IsCacheable
         Get
             Return True
         End Get
         Set(ByVal value As Boolean)
         End Set
     End Property

     ''' <summary>
     ''' Assignments are ignored and False is always returned, so cached copies do not share
     ''' database logon details.
     ''' </summary>
     Public Overridable Property ShareDBLogonInfo() As Boolean Implements Global.CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
         Get
             Return False
         End Get
         Set(ByVal value As Boolean)
         End Set
     End Property

     ''' <summary>
     ''' Any assigned timeout is dropped; the library's default timeout is always reported.
     ''' </summary>
     Public Overridable Property CacheTimeOut() As Global.System.TimeSpan Implements Global.CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
         Get
             Return Global.CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
         End Get
         Set(ByVal value As Global.System.TimeSpan)
         End Set
     End Property

     Public Overridable Function CreateReport() As Global.CrystalDecisions.CrystalReports.Engine.ReportDocument Implements Global.CrystalDecisions.ReportSource.ICachedReport.CreateReport
         Dim result As rptDocRelazioneIncidenteMod01 = New rptDocRelazioneIncidenteMod01()
         ' The new report gets this component's site, so both sit in the same component container.
         result.Site = Me.Site
         Return result
     End Function

     Public Overridable Function GetCustomizedCacheKey(ByVal request As Global.CrystalDecisions.Shared.RequestContext) As String Implements Global.CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
         ' No customized key is supplied; Nothing is returned for every request.
         Return Nothing
     End Function

 End Class
