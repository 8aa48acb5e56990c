Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports.Attributes
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The labels report (report object "ETI"), which the labels window and the substance sheet's labels print ask
''' their report manager for: the danger labels of the data set they are given (table Etichetta), those chosen in
''' the window by its selection formula.
''' </summary>
<FMWReportAttribute("rptEtichette", "ETI", "Etichette ADR", "Etichette di pericolo ADR selezionate", "", "", "Etichette ADR", "it"), _
 FMWReportAttribute("rptEtichette.en", "ETI", "ADR Labels", "Selected ADR danger labels", "", "", "ADR Labels", "en")> _
<ToolboxItem(False)> _
Public Class rptEtichette
    Inherits ReportClass

    Public Overrides Property ResourceName() As String
        Get
            Return "rptEtichette.rpt"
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
            Return "Jallavik.ADR.Reports.rptEtichette.rpt"
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

End Class
