' Wraps the embedded docDC001.rpt layout as a typed Crystal Reports ReportClass that the report
' manager can create, list and fill with data. Two FMWReport attributes register the same report
' code with Italian and English titles and descriptions. Translation and named parameters are
' delegated to a clReportClassHelper built on first use. ExecuteQuery and EvokeCustomMethod are
' not supported. The section properties expose ReportDefinition.Sections by fixed positions, so
' they depend on the section order inside the .rpt file.
Imports Jallavik.Framework.Core.Interfaces
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Enums

''' <summary>
''' Both attributes share the module, class name, report code and resource fields and differ only in
''' the title, description, default name and language tag ("it" or "en"), so one class serves both
''' listings.
''' </summary>
<Attributes.FMWReport(enAppModules.Macchine, "docDC001", "DOCFTDC001", "Dichiarazione CE di Conformità (lingua del documento)", "Dichiarazione CE di Conformità (All. II.a Dir. 98/37/CE) nella lingua specificata del documento (italiano, inglese, tedesco, francese, spagnolo). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", "docDC001_IT_01", "", "Dichiarazione CE di Conformità", "it", 1)>
<Attributes.FMWReport(enAppModules.Macchine, "docDC001", "DOCFTDC001", "EC Declaration of Conformity (language of the document)", "EC Declaration of Conformity (Annex II.a Dir. 98/37/EC) in the specified document language (English, Italian, German, French, Spanish). The other languages may require a third-party automatic translation service.", "docDC001_IT_01", "", "EC Declaration of Conformity", "en", 1)>
<System.ComponentModel.ToolboxItem(False)>
Public Class docDC001
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements IReportWithExtendedFunctions

#Region " Fields "
	''' <summary>
	''' Helper instance, created by the Helper property on first access and then kept for the
	''' report's lifetime.
	''' </summary>
	Private cHelper As clReportClassHelper = Nothing
#End Region

#Region " Properties "
	''' <summary>
	''' Lazy creation means the helper is built only when translation or a parameter is first used,
	''' and always with this report as its target.
	''' </summary>
	Public ReadOnly Property Helper As clReportClassHelper
		Get
			If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
			Return cHelper
		End Get
	End Property

	''' <summary>
	''' Advertised through SupportedFunctions as AutoTranslate; the result is whatever the helper's
	''' TranslateReport returns.
	''' </summary>
	Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
		Return Me.Helper.TranslateReport()
	End Function

	''' <summary>
	''' Returns False, which matches SupportedFunctions not announcing a query-execution capability.
	''' </summary>
	Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
		Return False
	End Function

	''' <summary>
	''' Parameter reads and writes both go through the helper's ReportParameter by name, so this
	''' report keeps no parameter values of its own.
	''' </summary>
	Public Property Parameter(sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
		Get
			Return Me.Helper.ReportParameter(sName)
		End Get
		Set(value As Object)
			Me.Helper.ReportParameter(sName) = value
		End Set
	End Property

	Public ReadOnly Property SupportedFunctions As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
		Get
			' DataSourceManagedExternally is not set, so clReportMan pushes its DataSetSource into this
			' report and into each subreport that has tables.
			Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.Parameters
		End Get
	End Property

    ''' <summary>
    ''' Custom methods are not handled here; any method name gives False.
    ''' </summary>
    Public Function EvokeCustomMethod(sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

    ''' <summary>
    ''' The getter is fixed and the setter discards assignments, so the report cannot be pointed at
    ''' a different .rpt at run time.
    ''' </summary>
    Public Overrides Property ResourceName As String
        Get
            Return "docDC001.rpt"
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Always True; assignments are ignored like the resource name setters.
    ''' </summary>
    Public Overrides Property NewGenerator As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Must match the embedded resource's full name in this assembly, namespace included; renaming
    ''' the .rpt or the namespace requires changing this string.
    ''' </summary>
    Public Overrides Property FullResourceName As String
        Get
            Return "Jallavik.Macchine.Reports.docDC001.rpt"
        End Get
        Set(value As String)
        End Set
    End Property
	''' <summary>
	''' Corresponds to the &quot;ReportHeaderSection1&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Every section accessor reads by position, so these indexes must follow the section
			' order of docDC001.rpt, from 0 up to 18.
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property
	''' <summary>
	''' Corresponds to the &quot;PageHeaderSection1&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;PageHeaderSection2&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' The third page header sits at index 2; any inserted or removed header shifts this
			' and all later indexes.
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;PageHeaderSection3&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection11&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection11() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection11 is the first detail section at index 4; the names follow the
			' designer's section names, not the numeric order.
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection1&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(5)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection2&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(6)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection3&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(7)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection4&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(8)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection5&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(9)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection6&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection6 is at index 10, and DetailSection10 at index 11 comes directly after
			' it.
			Return Me.ReportDefinition.Sections(10)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection10&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection10() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(11)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection7&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection7, DetailSection8 and DetailSection9 are at indexes 12 to 14, after
			' DetailSection10.
			Return Me.ReportDefinition.Sections(12)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection8&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(13)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection9&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection9() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(14)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;DetailSection12&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property DetailSection12() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection12 is the last detail section, at index 15.
			Return Me.ReportDefinition.Sections(15)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;ReportFooterSection1&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' The report footer comes before the page footers in this layout, at index 16.
			Return Me.ReportDefinition.Sections(16)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;PageFooterSection2&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(17)
		End Get
	End Property

	''' <summary>
	''' Corresponds to the &quot;PageFooterSection3&quot; report section.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	<System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property PageFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Index 18 is the final section; a layout with fewer sections would break this
			' accessor first.
			Return Me.ReportDefinition.Sections(18)
		End Get
	End Property

#End Region

#Region "New block"
    Public Sub New()
        ' The parameterless constructor only calls the base constructor, so the Helper is not
        ' created until it is first used.
        MyBase.New()
    End Sub
#End Region
End Class
