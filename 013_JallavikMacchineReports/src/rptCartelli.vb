' Declares the report class for the embedded rptCartelli.rpt layout, registered under the
' norCartello key in Italian and English, plus a cache component that creates it. Five layout
' sections are exposed by fixed index 0 to 4. Translation and parameter access go through a helper
' built on first use, while query execution and custom methods both return False.
Imports CrystalDecisions.CrystalReports
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes

''' <summary>
''' Two registrations share the norCartello key, one Italian and one English. Both name
''' rptCartelli_IT_01 as the fifth argument.
''' </summary>
<FMWReport("rptCartelli", "norCartello", "Raccolta di cartelli", "Contiene tutti cartelli nella raccolta selezionata.", "rptCartelli_IT_01", "", "Raccolta di cartelli", "it"),
FMWReport("rptCartelli", "norCartello", "Signs collection", "Contains all the signs inside the selected collection.", "rptCartelli_IT_01", "", "Signs collection", "en"),
System.ComponentModel.ToolboxItem(False)>
Public Class rptCartelli
    Inherits Engine.ReportClass

    Implements Interfaces.IReportWithExtendedFunctions

#Region "Fields"

    ''' <summary>
    ''' Stays Nothing until Helper is first read, then holds the one helper used by every later call
    ''' on this instance.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Report class overrides "

    ''' <summary>
    ''' The setter discards values, so the layout resource name stays rptCartelli.rpt.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptCartelli.rpt"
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
    ''' Must equal the embedded resource's full name for the layout to load; assignments are
    ''' ignored.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.rptCartelli.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#End Region

#Region "Sections"

    ''' <summary>
    ''' Indexes run 0 to 4 in the order the layout stores its sections. Adding or removing a section
    ''' in rptCartelli.rpt shifts every later index, and these getters would then return a different
    ''' section.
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

    ''' <summary>
    ''' This is the only detail section, at index 2, between the page header and the report footer.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' On the first read, passes this report to the helper's constructor and caches the result in
    ''' cHelper; later reads return that same object.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' The result comes straight from the helper's TranslateReport, matching the AutoTranslate flag
    ''' in SupportedFunctions.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport
    End Function

    ''' <summary>
    ''' Always False, whatever the report's state.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    ''' <summary>
    ''' Get and set both forward the name unchanged to the same helper's ReportParameter.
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
    ''' Advertises AutoTranslate and RunInQueue only. The custom-methods flag is absent, in line
    ''' with EvokeCustomMethod below returning False for every name.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return Enums.enReportExtendedFunctionType.AutoTranslate Or _
                Enums.enReportExtendedFunctionType.RunInQueue
        End Get
    End Property

    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

#End Region

End Class

''' <summary>
''' Summary description for CachedrptCartelli.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedrptCartelli
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Returns a new rptCartelli on each call, sited in this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rpt As rptCartelli = New rptCartelli

        rpt.Site = Me.Site

        CreateReport = rpt

    End Function

    ''' <summary>
    ''' Always Nothing, so no customized cache key is produced, and request is not used.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key

    End Function

    ''' <summary>
    ''' Fixed at True; the setter discards the value.
    ''' </summary>
    Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Fixed at False; the setter discards the value.
    ''' </summary>
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Library default timeout; the setter discards the value.
    ''' </summary>
    Public Overridable Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
        Get
            Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)
            ' Do nothing
        End Set
    End Property

End Class
