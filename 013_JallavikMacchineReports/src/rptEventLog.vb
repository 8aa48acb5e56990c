' Declares the report class bound to the embedded rptEventLog.rpt layout, registered under the
' EventLog key in English and Italian. Its nine sections are exposed by fixed index, and
' translation and parameter access go through a helper created on first use. The extended-function
' interface advertises AutoTranslate and RunInQueue, while ExecuteQuery and EvokeCustomMethod
' always return False.
Imports CrystalDecisions.CrystalReports
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes

''' <summary>
''' Unlike the other reports' registrations, these leave the fifth argument empty in both the
''' English and the Italian entry.
''' </summary>
<FMWReport("rptEventLog", "EventLog", "Errors report", "Latest 500 errors generated or shown by the software", "", "", "Errors report", "en"),
FMWReport("rptEventLog", "EventLog", "Rapporto errori", "Ultimi 500 errori generati o visualizzati dal software", "", "", "Rapporto errori", "it"),
System.ComponentModel.ToolboxItem(False)>
Public Class rptEventLog
    Inherits Engine.ReportClass

    Implements Interfaces.IReportWithExtendedFunctions

#Region "Fields"

    ''' <summary>
    ''' Nothing until Helper is first read; afterwards it holds the single helper for this instance.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Report class overrides "

    ''' <summary>
    ''' The setter discards values, so the layout name stays rptEventLog.rpt.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptEventLog.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Must equal the embedded resource's full name for the layout to load; the setter ignores
    ''' assignments.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.rptEventLog.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#End Region

#Region "Sections"

    ''' <summary>
    ''' Indexes 0 to 8 mirror the stored section order of rptEventLog.rpt. A section inserted or
    ''' removed there shifts every later index.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageHeaderSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    ''' <summary>
    ''' Names do not follow index order here: DetailSection4 is index 3, DetailSection1 index 4 and
    ''' DetailSection3 index 5, so rely on the index.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection3() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    ''' <summary>
    ''' The only group footer, at index 6, after the three detail sections.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The first read passes this report to the helper's constructor and caches the result; later
    ''' reads reuse it.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Returns the helper's TranslateReport result unchanged.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport
    End Function

    ''' <summary>
    ''' Always False; no query runs here.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    ''' <summary>
    ''' Get and set both forward the name unchanged to the same helper.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' The custom-methods flag is absent, consistent with EvokeCustomMethod below returning False
    ''' for every name.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return Enums.enReportExtendedFunctionType.AutoTranslate Or _
                Enums.enReportExtendedFunctionType.RunInQueue
        End Get
    End Property

    ''' <summary>
    ''' Ignores its argument and returns False, Nothing included.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

#End Region

End Class
