Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports.Attributes
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The event log's report (report object "EventLog"), which the event log window (Tools > Events, its report tab)
''' asks its report manager for: the latest events of the program's log (table fraEventLog).
''' </summary>
<FMWReportAttribute("rptEventLog", "EventLog", "Rapporto errori", "Ultimi 500 errori generati o visualizzati dal software", "", "", "Rapporto errori", "it"), _
 FMWReportAttribute("rptEventLog", "EventLog", "Errors report", "Latest 500 errors generated or shown by the software", "", "", "Errors report", "en")> _
<ToolboxItem(False)> _
Public Class rptEventLog
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptEventLog.rpt"
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.ADR.Reports.rptEventLog.rpt"
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

End Class
