' Defines a Crystal report registered under the key DOCFTMC by two FMWReport attributes, one
' marked "en" and one marked "it", which give the same fifth argument. Translation and parameter
' access both go through one clReportClassHelper created on first use. The class runs no query and
' no custom method, returning False from both. Fifteen section properties expose the report
' definition by position, and the numbers in their names do not follow those positions.
Imports Jallavik.Framework.UI.Reports.Attributes


<FMWReport("docMC001", "DOCFTMC", "EC Markings (document language)", "EC Markings in the specified document language (English, Italian). The other languages may require a third-party automatic translation service.", "docMC001_IT_01", , "EC Markings", "en")> _
<FMWReport("docMC001", "DOCFTMC", "Targa di Marcatura CE (lingua del documento)", "Targa di Marcatura CE nella lingua specificata del documento (italiano, inglese). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", "docMC001_IT_01", , "Targa di Marcatura CE", "it")> _
<ComponentModel.ToolboxItem(False)> _
Public Class docMC001
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions

    ''' <summary>
    ''' Backing field for Helper; it remains Nothing until Helper is first read.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' Builds the helper on first access and reuses it afterwards. Every parameter stored through
    ''' Parameter and every translation request therefore reaches the same helper instance for this
    ''' report.
    ''' </summary>
    Public ReadOnly Property Helper As clReportClassHelper
        Get
            If cHelper Is Nothing Then
                cHelper = New clReportClassHelper(Me)
            End If
            Return cHelper
        End Get
    End Property

    ''' <summary>
    ''' Passes translation straight to the helper and returns its result unchanged.
    ''' </summary>
    Function AutoTranslate() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Does nothing with the data and always returns False.
    ''' </summary>
    Function ExecuteQuery() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    ''' <summary>
    ''' Get and set both forward by name to the helper's ReportParameter, so the value lives in the
    ''' helper rather than in this class.
    ''' </summary>
    Public Property Parameter(ByVal sName As String) As Object Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
        Get
            Return Helper.ReportParameter(sName)
        End Get
        Set(ByVal value As Object)
            Helper.ReportParameter(sName) = value
        End Set
    End Property

    ''' <summary>
    ''' AutoTranslate and Parameters are the only flags. Listing another flag requires
    ''' the matching method to do real work.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions As Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return Framework.UI.Reports.Enums.enReportExtendedFunctionType.AutoTranslate Or Framework.UI.Reports.Enums.enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' sMethodName is never read; every name yields False.
    ''' </summary>
    Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

    ''' <summary>
    ''' Fixed at docMC001.rpt, because the setter throws the assigned value away.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "docMC001.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Always True regardless of any assignment.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' This must equal the namespace plus ResourceName, "Jallavik.Macchine.Reports.docMC001.rpt".
    ''' Renaming the .rpt or the namespace needs both changed.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docMC001.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Fifteen accessors, at indices 0 to 14, follow the section order in docMC001.rpt, but the
    ''' numbers in their names do not: DetailSection9 is index 4 and DetailSection3 is index 7.
    ''' Locate a section by its index, and renumber everything after any section added or moved in
    ''' the designer. Browsable(False) and Hidden keep these accessors out of the property grid and
    ''' designer serialization.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    ''' <summary>
    ''' DetailSection9 sits at index 4, between DetailSection2 at 3 and DetailSection10 at 5.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection9() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection10() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    ''' <summary>
    ''' DetailSection3 comes after DetailSection8, at index 7, and is followed by DetailSection7 at
    ''' 8.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(10)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(11)
        End Get
    End Property
    ''' <summary>
    ''' ReportFooterSection1 at index 12 precedes the two page footers at 13 and 14.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(12)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(13)
        End Get
    End Property
    ''' <summary>
    ''' Index 14 is the highest used, so the definition must contain at least fifteen sections.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property PageFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(14)
        End Get
    End Property
End Class
