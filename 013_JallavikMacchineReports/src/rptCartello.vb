' Declares the report class for the embedded rptCartello.rpt layout, registered under norCartello
' in English and Italian, plus a cache component that creates new instances. Like the other
' reports, it exposes sections by fixed index and uses a helper built on first use for translation
' and parameters. In addition, it advertises custom methods and answers the name
' JallavikCenterImage. For that name it reads the Width and Height parameters through the helper,
' uses defaults when they are absent or not numeric, and returns whatever JallavikCenterImage
' reports; every other name yields False.
Imports CrystalDecisions.CrystalReports
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes

<FMWReport("rptCartello", "norCartello", "Single signs", "Contains one or more sign selected by the user", "rptCartello_IT_01", "", "Sign", "en"),
FMWReport("rptCartello", "norCartello", "Singoli cartelli", "Contiene uno o più cartelli selezionati dall'utente", "rptCartello_IT_01", "", "Cartello", "it"),
System.ComponentModel.ToolboxItem(False)>
Partial Public Class rptCartello
    Inherits Engine.ReportClass

    Implements Interfaces.IReportWithExtendedFunctions

#Region "Fields"

    ''' <summary>
    ''' Nothing until Helper is first read. From then on, Parameter and EvokeCustomMethod use the
    ''' helper it holds.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing

#End Region

#Region " Report class overrides "

    ''' <summary>
    ''' Fixed layout name; the setter ignores assignments.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "rptCartello.rpt"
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
    ''' Must match the embedded resource's full name for the layout to load; assignments are
    ''' ignored.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.rptCartello.rpt"
        End Get
        Set(ByVal value As String)
            ' Do nothing
        End Set
    End Property

#End Region

#Region "Sections"

    ''' <summary>
    ''' Sections 0 to 6 follow the stored order in rptCartello.rpt. A section added to or removed
    ''' from the layout moves every later index.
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
    Public ReadOnly Property DetailSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection2() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    ''' <summary>
    ''' DetailSection4 sits at index 4, right after DetailSection2 at index 3. There is no
    ''' DetailSection3, so the names skip a number while the indexes do not.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection4() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property PageFooterSection1() As Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The first read builds the helper with this report and stores it; later reads return that
    ''' same object.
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
    ''' Always False; this class runs no query of its own.
    ''' </summary>
    Public Function ExecuteQuery() As Boolean Implements Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    ''' <summary>
    ''' Both directions forward the name unchanged to the helper. EvokeCustomMethod reads Width and
    ''' Height through this property.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    Public ReadOnly Property SupportedFunctions() As Enums.enReportExtendedFunctionType Implements Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            ' Adds JallavikCustomMethods to the flags. Of the four reports, only this one does so,
            ' and only this one handles a name in EvokeCustomMethod.
            Return Enums.enReportExtendedFunctionType.AutoTranslate Or _
                Enums.enReportExtendedFunctionType.RunInQueue Or _
                Enums.enReportExtendedFunctionType.JallavikCustomMethods
        End Get
    End Property

    ''' <summary>
    ''' Returns False unless the name is JallavikCenterImage, in which case it passes back the
    ''' result of JallavikCenterImage.
    ''' </summary>
    Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Dim bRet As Boolean = False

        If sMethodName = "JallavikCenterImage" Then
            ' Read through Parameter, so these values come from the helper's ReportParameter. The
            ' lines below handle Nothing or non-numeric values.
            Dim width As Object = Me.Parameter("Width")

            Dim height As Object = Me.Parameter("Height")

            ' Width and height of the image
            Dim iWidth As Integer = If(width IsNot Nothing AndAlso IsNumeric(width), CInt(width), 500)
            ' Height defaults to the resolved width, not to 500. Width "300" with no Height gives
            ' 300 by 300; no Width with Height "200" gives 500 by 200; neither gives 500 by 500.
            ' CInt rounds half to even, so "250.5" becomes 250. A numeric value beyond the Integer
            ' range passes IsNumeric but makes CInt throw OverflowException.
            Dim iHeight As Integer = If(height IsNot Nothing AndAlso IsNumeric(height), CInt(height), iWidth)

            ' Runs only after both sizes are resolved, so it always receives two Integers, even
            ' when the parameters were absent.
            bRet = JallavikCenterImage(iWidth, iHeight)
        Else
            ' Unknown method
            bRet = False
        End If

        Return bRet
    End Function

#End Region

End Class

''' <summary>
''' Summary description for CachedrptCartello.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedrptCartello
    Inherits System.ComponentModel.Component
    Implements CrystalDecisions.ReportSource.ICachedReport

    ''' <summary>
    ''' Returns a new rptCartello on each call, sited in this component's Site.
    ''' </summary>
    Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport

        Dim rpt As rptCartello = New rptCartello

        rpt.Site = Me.Site

        CreateReport = rpt

    End Function

    ''' <summary>
    ''' Always Nothing, so no customized cache key is produced, and request is ignored.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey

        Dim key As String = Nothing

        Return key

    End Function

    ''' <summary>
    ''' Fixed at True; the setter is ignored.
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
    ''' Fixed at False, so database logon information is not shared; the setter is ignored.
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
    ''' Library default timeout; the setter is ignored.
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
