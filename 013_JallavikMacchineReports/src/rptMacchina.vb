Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports.Attributes
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The machine's report (report object "HomeMacchina"), which the machine's home page and window ask their report
''' manager for (File > Print, Print preview, Export): the machine of the data set they are given (table Macchina)
''' with its technical file.
''' </summary>
<FMWReportAttribute("rptMacchina", "HomeMacchina", "Scheda macchina", "Dati tecnici e metodi della macchina", "rptMacchinaprw", "", "Scheda macchina", "it"), _
 FMWReportAttribute("rptMacchina", "HomeMacchina", "Machine sheet", "Technical data and methods of the machine", "rptMacchinaprw", "", "Machine sheet", "en")> _
<ToolboxItem(False)> _
Public Class rptMacchina
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptMacchina.rpt"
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
            Return "Jallavik.Macchine.Reports.rptMacchina.rpt"
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

End Class
