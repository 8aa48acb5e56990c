' Declares a Crystal Reports report class bound to the embedded rptAX002.rpt layout, plus a
' component that hands new instances of it to the Crystal report cache. The class registers itself
' through FMWReport attributes and exposes its fifteen layout sections by fixed index. It answers
' the framework's extended-function interface by passing translation and parameter access to a
' clReportClassHelper built on first use. Query execution and custom methods are declined by
' returning False, and the advertised flags are AutoTranslate and RunInQueue.
' CachedrptAX002.CreateReport builds a new rptAX002 on every call and copies its own Site onto it.
Imports CrystalDecisions.CrystalReports
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes

''' <summary>
''' There are ten registrations covering five second-argument values: the four docFTVR codes and
''' Norma. Each value appears once with English and once with Italian title, description and caption
''' text. All ten share the same first and fifth arguments, so a new value needs both an en and an
''' it entry to match the others.
''' </summary>
<FMWReport("rptAxX002", "docFTVR.CK1", "Requirements text", "Contains the text of all the requirements of the rule", "rptAX002_IT_01", "", "Requirements text", "en"),
FMWReport("rptAxX002", "docFTVR.CR2", "Requirements text", "Contains the text of all the requirements of the rule", "rptAX002_IT_01", "", "Requirements text", "en"),
FMWReport("rptAxX002", "docFTVR.VR1", "Requirements text", "Contains the text of all the requirements of the rule", "rptAX002_IT_01", "", "Requirements text", "en"),
FMWReport("rptAxX002", "docFTVR.VX1", "Requirements text", "Contains the text of all the requirements of the rule", "rptAX002_IT_01", "", "Requirements text", "en"),
FMWReport("rptAxX002", "docFTVR.CK1", "Testo dei requisiti", "Contiene il testo di tutti i requisiti della norma", "rptAX002_IT_01", "", "Testo dei requisiti", "it"),
FMWReport("rptAxX002", "docFTVR.CR2", "Testo dei requisiti", "Contiene il testo di tutti i requisiti della norma", "rptAX002_IT_01", "", "Testo dei requisiti", "it"),
FMWReport("rptAxX002", "docFTVR.VR1", "Testo dei requisiti", "Contiene il testo di tutti i requisiti della norma", "rptAX002_IT_01", "", "Testo dei requisiti", "it"),
FMWReport("rptAxX002", "docFTVR.VX1", "Testo dei requisiti", "Contiene il testo di tutti i requisiti della norma", "rptAX002_IT_01", "", "Testo dei requisiti", "it"),
FMWReport("rptAxX002", "Norma", "Requirements text", "Contains the text of all the requirements of the rule", "rptAX002_IT_01", "", "Requirements text", "en"),
FMWReport("rptAxX002", "Norma", "Testo dei requisiti", "Contiene il testo di tutti i requisiti della norma", "rptAX002_IT_01", "", "Testo dei requisiti", "it"),
System.ComponentModel.ToolboxItem(False)>
Public Class rptAX002
    Inherits Engine.ReportClass

    Implements Interfaces.IReportWithExtendedFunctions

#Region "Fields"

    ''' <summary>
    ''' Backing store for Helper. It stays Nothing until the Helper getter first runs, and the same
    ''' object is then reused for the lifetime of this report instance.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Report class overrides "

    ''' <summary>
    ''' Crystal's ReportClass locates the layout by this name. The setter discards any value, so the
    ''' name is always rptAX002.rpt.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptAX002.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' Always reports True and ignores assignments.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            ' Do nothing
        End Set
    End Property

    ''' <summary>
    ''' This string must match the embedded resource's full name for the layout to load. The setter
    ''' discards assignments, so the lookup cannot be redirected through this property.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.rptAX002.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#End Region

#Region "Sections"

    ''' <summary>
    ''' Each section property returns Sections at a fixed position, so indexes 0 to 14 must follow
    ''' the section order stored in rptAX002.rpt. Inserting or removing a section in the layout
    ''' shifts every later index.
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
    Public ReadOnly Property PageHeaderSection2() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupHeaderSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' Property names are not in index order: DetailSection1 is index 4, DetailSection3 index 5,
    ''' DetailSection4 index 6, DetailSection8 index 7 and DetailSection2 index 8. Find a section by
    ''' its index, not by its number suffix.
    ''' </summary>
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

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection8() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection5() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection6() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection7() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property

    ''' <summary>
    ''' This is the only group footer exposed, and it follows the eight detail sections at indexes 4
    ''' to 11.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property GroupFooterSection3() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property

    ''' <summary>
    ''' The page footer comes after the report footer in this order, at 14, the highest index used.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Creates the helper on first access, passing this report, and returns that same instance
    ''' afterwards. AutoTranslate and both Parameter accessors go through here, so they share one
    ''' helper.
    ''' </summary>
    Public ReadOnly Property Helper() As clReportClassHelper
        Get
            If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Passes back the helper's result. This matches AutoTranslate being listed in
    ''' SupportedFunctions.
    ''' </summary>
    Public Function AutoTranslate() As Boolean Implements Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport
    End Function

    ''' <summary>
    ''' Always returns False; nothing in this class runs a query.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    ''' <summary>
    ''' Both accessors forward the name unchanged to Helper.ReportParameter, so reads and writes
    ''' reach the same helper object.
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
    ''' JallavikCustomMethods is left out of the flags, which is consistent with EvokeCustomMethod
    ''' always returning False.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return Enums.enReportExtendedFunctionType.AutoTranslate Or _
                Enums.enReportExtendedFunctionType.RunInQueue
        End Get
    End Property

    ''' <summary>
    ''' Ignores the method name and returns False for every name, Nothing included.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

#End Region

End Class

''' <summary>
''' Summary description for CachedrptAX002.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedrptAX002
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Builds a new rptAX002 on each call rather than returning a stored one. It gives the report
    ''' this component's Site, so the report is sited in the same container, or in none when Site is
    ''' Nothing.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rpt As rptAX002 = New rptAX002

        rpt.Site = Me.Site

        CreateReport = rpt

    End Function

    ''' <summary>
    ''' Returns Nothing for every request, so no customized cache key is supplied and the request
    ''' argument is never read.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key

    End Function

    ''' <summary>
    ''' Always True, and assignments are ignored, so the report cannot be marked uncacheable through
    ''' this property.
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
    ''' Always False, so database logon information is not shared; assignments are ignored.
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
    ''' Uses the library's default cache timeout constant and ignores assignments.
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
