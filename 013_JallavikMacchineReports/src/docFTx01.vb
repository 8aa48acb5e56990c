' Exposes a Crystal cover report to the report framework through six FMWReport attributes. Three
' carry the keys FascicoloTecnico.FT1, FT2 and FT3 with no language argument, and three repeat
' those keys marked "en"; the FT3 entries pass a different fifth argument and different titles
' from FT1 and FT2. Translation and parameter access both go through one clReportClassHelper that
' is created on first use, so a value set through Parameter lives in the same helper that
' TranslateReport works on. The class runs no query of its own, and its section properties index
' the loaded report definition by position.
Imports Jallavik.Framework.UI.Reports.Attributes

<FMWReport("docFTx01", "FascicoloTecnico.FT1", "Cover Fascicolo Tecnico", "Cover del Fascicolo Tecnico", "docFTx01_IT_01", , "Cover FT")> _
<FMWReport("docFTx01", "FascicoloTecnico.FT2", "Cover Fascicolo Tecnico", "Cover del Fascicolo Tecnico", "docFTx01_IT_01", , "Cover FT")> _
<FMWReport("docFTx01", "FascicoloTecnico.FT3", "Cover Documentazione Tecnica", "Cover della Documentazione Tecnica", "docFTx01_FT3_IT_01", , "Cover DT")> _
<FMWReport("docFTx01", "FascicoloTecnico.FT1", "Technical File Cover", "Cover of the Technical File", "docFTx01_IT_01", , "TF Cover", "en")> _
<FMWReport("docFTx01", "FascicoloTecnico.FT2", "Technical File Cover", "Cover of the Technical File", "docFTx01_IT_01", , "TF Cover", "en")> _
<FMWReport("docFTx01", "FascicoloTecnico.FT3", "Technical Documentation Cover", "Cover of the Technical Documentation", "docFTx01_FT3_IT_01", , "TD Cover", "en")> _
<ComponentModel.ToolboxItem(False)> _
Public Class docFTx01
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass
    Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions

    ''' <summary>
    ''' Backing field for Helper. It stays Nothing until Helper is first read, so constructing the
    ''' report never builds a helper.
    ''' </summary>
    Private cHelper As clReportClassHelper = Nothing
    ''' <summary>
    ''' Creates the helper on first access and returns that same instance on every later access.
    ''' AutoTranslate and Parameter therefore share one helper, and with it any state that helper
    ''' keeps for the report passed as Me.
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
    ''' Hands translation to the helper and passes its Boolean result back unchanged.
    ''' </summary>
    Function AutoTranslate() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.AutoTranslate
        Return Helper.TranslateReport()
    End Function

    ''' <summary>
    ''' Does no work and reports False. This fits SupportedFunctions, which leaves QueryGenerator
    ''' out of the flags it returns.
    ''' </summary>
    Function ExecuteQuery() As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.ExecuteQuery
        Return False
    End Function

    ''' <summary>
    ''' Indexed by parameter name. Both get and set forward to the helper's ReportParameter, so
    ''' nothing is stored in this class, and a value set here is read back through the same helper
    ''' instance.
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
    ''' Combines the flags with Or, so the result carries AutoTranslate and Parameters together.
    ''' These are the two capabilities whose methods in this class forward to the helper.
    ''' </summary>
    Public ReadOnly Property SupportedFunctions As Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
        Get
            Return Framework.UI.Reports.Enums.enReportExtendedFunctionType.AutoTranslate Or Framework.UI.Reports.Enums.enReportExtendedFunctionType.Parameters
        End Get
    End Property

    ''' <summary>
    ''' Ignores sMethodName and returns False for any name.
    ''' </summary>
    Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
        Return False
    End Function

    ''' <summary>
    ''' The setter discards its value, so the resource name stays fixed at docFTx01.rpt whatever a
    ''' caller assigns.
    ''' </summary>
    Public Overrides Property ResourceName() As String
        Get
            Return "docFTx01.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Always True. The empty setter means an assignment has no effect.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
    ''' <summary>
    ''' This must equal the namespace plus ResourceName: "Jallavik.Macchine.Reports" &amp; "." &amp;
    ''' "docFTx01.rpt". Renaming the .rpt or moving the namespace means changing both properties.
    ''' </summary>
    Public Overrides Property FullResourceName() As String
        Get
            Return "Jallavik.Macchine.Reports.docFTx01.rpt"
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Each section accessor reads ReportDefinition.Sections by position, from 0 for
    ''' ReportHeaderSection1 to 9 for pageF2. The indices must follow the section order in
    ''' docFTx01.rpt, so adding, removing or reordering sections in the designer means renumbering
    ''' these properties. Browsable(False) and Hidden keep them out of the property grid and out of
    ''' designer-serialized code.
    ''' </summary>
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageH2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property detailMacchina4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property detailEnd() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(5)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(6)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' ReportFooterSection1 sits at index 7, ahead of the two page-footer sections at 8 and
            ' 9. The position comes from the designer's order, not from the name.
            Return Me.ReportDefinition.Sections(7)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(8)
        End Get
    End Property
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property pageF2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Index 9 is the highest used, so the definition must contain at least ten sections
            ' for every accessor to resolve.
            Return Me.ReportDefinition.Sections(9)
        End Get
    End Property
End Class
