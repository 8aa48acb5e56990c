' Declares a Crystal Reports report class bound to the docFTI01.rpt model. The attributes on the
' class register it under four report keys (docFTI01, docFTI01.custom, docFTI01.short and
' docFTI01.short.cap) for each of the FascicoloTecnico.FT1, FT2 and FT3 contexts. Each key has an
' Italian and an English title, so this one class serves 24 registrations. Translation and
' parameter access both go through a single clReportClassHelper, which is created lazily and bound
' to this instance. The class loads no data of its own, and the remaining properties return model
' sections by their fixed position in the report definition.
Imports System
Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.CrystalReports.Engine

Imports System.ComponentModel
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Attributes
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.App

''' <summary>
''' Class that implements the standard <b>Technical File Index</b> report for the Machinery.<br />
''' The model file for the report is <b>docFTI01.rpt</b><br />
''' </summary>
<FMWReportAttribute("docFTI01", "FascicoloTecnico.FT1", "Indice stile 1 del Fascicolo Tecnico", "Indice del Fascicolo Tecnico (primo stile del report)", "docFTI01_IT_01", "", "Indice FT", "it", 2)>  _
<FMWReportAttribute("docFTI01", "FascicoloTecnico.FT1", "Technical File summary, style 1", "Summary for the Technical File (first style)", "docFTI01_IT_01", "", "TF Summary", "en", 2)>  _
<FMWReportAttribute("docFTI01.custom", "FascicoloTecnico.FT1", "Indice personalizzato del Fascicolo Tecnico", "Indice soltanto dei documenti personalizzati del Fascicolo Tecnico", "docFTI01_IT_01", "", "Indice FT", "it")>  _
<FMWReportAttribute("docFTI01.custom", "FascicoloTecnico.FT1", "Technical File custom summary", "Summary only for the custom documents of the Technical File", "docFTI01_IT_01", "", "TF Summary", "en")>  _
<FMWReportAttribute("docFTI01.short", "FascicoloTecnico.FT1", "Indice stile 2 del Fascicolo Tecnico", "Indice del Fascicolo Tecnico (secondo stile del report)", "docFTI01_IT_01", "", "Indice FT", "it")>  _
<FMWReportAttribute("docFTI01.short", "FascicoloTecnico.FT1", "Technical File summary, style 2", "Summary for the Technical File (second style)", "docFTI01_IT_01", "", "TF Summary", "en")>  _
<FMWReportAttribute("docFTI01.short.cap", "FascicoloTecnico.FT1", "Indice stile 2 del Fascicolo Tecnico (abbreviato)", "Indice del Fascicolo Tecnico (secondo stile del report, abbreviato con solo i capitoli)", "docFTI01_IT_01", "", "Indice FT", "it")>  _
<FMWReportAttribute("docFTI01.short.cap", "FascicoloTecnico.FT1", "Technical File summary, style 2 (short)", "Summary for the Technical File (second style, only chapters)", "docFTI01_IT_01", "", "TF Summary", "en")>  _
<FMWReportAttribute("docFTI01", "FascicoloTecnico.FT2", "Indice stile 1 del Fascicolo Tecnico", "Indice del Fascicolo Tecnico (primo stile del report)", "docFTI01_IT_01", "", "Indice FT", "it", 2)>  _
<FMWReportAttribute("docFTI01", "FascicoloTecnico.FT2", "Technical File summary, style 1", "Summary for the Technical File (first style)", "docFTI01_IT_01", "", "TF Summary", "en", 2)>  _
<FMWReportAttribute("docFTI01.custom", "FascicoloTecnico.FT2", "Indice personalizzato del Fascicolo Tecnico", "Indice soltanto dei documenti personalizzati del Fascicolo Tecnico", "docFTI01_IT_01", "", "Indice FT", "it")>  _
<FMWReportAttribute("docFTI01.custom", "FascicoloTecnico.FT2", "Technical File custom summary", "Summary only for the custom documents of the Technical File", "docFTI01_IT_01", "", "TF Summary", "en")>  _
<FMWReportAttribute("docFTI01.short", "FascicoloTecnico.FT2", "Indice stile 2 del Fascicolo Tecnico", "Indice del Fascicolo Tecnico (secondo stile del report)", "docFTI01_IT_01", "", "Indice FT", "it")>  _
<FMWReportAttribute("docFTI01.short", "FascicoloTecnico.FT2", "Technical File summary, style 2", "Summary for the Technical File (second style)", "docFTI01_IT_01", "", "TF Summary", "en")>  _
<FMWReportAttribute("docFTI01.short.cap", "FascicoloTecnico.FT2", "Indice stile 2 del Fascicolo Tecnico (abbreviato)", "Indice del Fascicolo Tecnico (secondo stile del report, abbreviato con solo i capitoli)", "docFTI01_IT_01", "", "Indice FT", "it")>  _
<FMWReportAttribute("docFTI01.short.cap", "FascicoloTecnico.FT2", "Technical File summary, style 2 (short)", "Summary for the Technical File (second style, only chapters)", "docFTI01_IT_01", "", "TF Summary", "en")>  _
<FMWReportAttribute("docFTI01", "FascicoloTecnico.FT3", "Indice stile 1 della Documentazione Tecnica", "Indice della Documentazione Tecnica (primo stile del report)", "docFTI01_IT_01", "", "Indice DT", "it", 2)>  _
<FMWReportAttribute("docFTI01", "FascicoloTecnico.FT3", "Technical Documentation summary, style 1", "Summary for the Technical Documentation (first style)", "docFTI01_IT_01", "", "TD Summary", "en", 2)>  _
<FMWReportAttribute("docFTI01.custom", "FascicoloTecnico.FT3", "Indice personalizzato della Documentazione Tecnica", "Indice soltanto dei documenti personalizzati della Documentazione Tecnica", "docFTI01_IT_01", "", "Indice DT", "it")>  _
<FMWReportAttribute("docFTI01.custom", "FascicoloTecnico.FT3", "Technical Documentation custom summary", "Summary only for the custom documents of the Technical Documentation", "docFTI01_IT_01", "", "TD Summary", "en")>  _
<FMWReportAttribute("docFTI01.short", "FascicoloTecnico.FT3", "Indice stile 2 della Documentazione Tecnica", "Indice della Documentazione Tecnica (secondo stile del report)", "docFTI01_IT_01", "", "Indice DT", "it")>  _
<FMWReportAttribute("docFTI01.short", "FascicoloTecnico.FT3", "Technical Documentation summary, style 2", "Summary for the Technical Documentation (second style)", "docFTI01_IT_01", "", "TD Summary", "en")>  _
<FMWReportAttribute("docFTI01.short.cap", "FascicoloTecnico.FT3", "Indice stile 2 della Documentazione Tecnica (abbreviato)", "Indice della Documentazione Tecnica (secondo stile del report, abbreviato con solo i capitoli)", "docFTI01_IT_01", "", "Indice DT", "it")>  _
<FMWReportAttribute("docFTI01.short.cap", "FascicoloTecnico.FT3", "Technical Documentation summary, style 2 (short)", "Summary for the Technical Documentation (second style, only chapters)", "docFTI01_IT_01", "", "TD Summary", "en")>  _
<System.ComponentModel.ToolboxItem(False)>  _
Public Class docFTI01
	Inherits ReportClass
       Implements IReportWithExtendedFunctions

	''' <summary>
	''' Empty constructor that prepares nothing; the helper is built only when Helper is first read.
	''' </summary>
	Public Sub New()
	End Sub

       ''' <summary>
       ''' Backing field for Helper. It stays Nothing until the first read, so a report that is
       ''' never translated or given parameters never builds a helper.
       ''' </summary>
       Private cHelper As clReportClassHelper = Nothing
       ''' <summary>
       ''' Creates the helper on first access and returns the same object afterwards. AutoTranslate,
       ''' Parameter get and Parameter set therefore all work against one helper per report
       ''' instance.
       ''' </summary>
       Public ReadOnly Property Helper() As clReportClassHelper
           Get
               ' The helper is given Me, so it works on this report's own definition; each new
               ' report instance gets its own helper.
               If cHelper Is Nothing Then cHelper = New clReportClassHelper(Me)
               Return cHelper
           End Get
       End Property
       ''' <summary>
       ''' Translation is delegated entirely to the helper's TranslateReport, and its success flag
       ''' is passed back unchanged to the interface caller.
       ''' </summary>
       Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate
           Return Me.Helper.TranslateReport()
       End Function

       ''' <summary>
       ''' Funzione virtuale da chiamarsi subito dopo che il report è stato costruito per eseguire
       ''' la query sul database (se necessario)
       ''' </summary>
       ''' <returns>vero se tutto e' andato bene, falso altrimenti</returns>
       Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery
           ' No query is run and the data set is left untouched, so the method reports False.
           ' SupportedFunctions below leaves out QueryGenerator, which is consistent with this
           ' method loading nothing, unlike docNorme where ExecuteQuery fills the data set.
           Return False
       End Function


       ''' <summary>
       ''' Metodo da usarsi per avere accesso ai parametri del report
       ''' </summary>
       Public Property Parameter(ByVal sName As String) As Object Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.Parameter
           Get
               ' No name validation happens here; sName goes straight to the helper's
               ' ReportParameter, so how an unknown name behaves is decided there.
               Return Me.Helper.ReportParameter(sName)
           End Get
           Set(ByVal value As Object)
               ' Writes go to the same helper and the same name key that the getter reads, with
               ' the value passed through as Object without conversion.
               Me.Helper.ReportParameter(sName) = value
           End Set
       End Property

       ''' <summary>
       ''' Funzioni supportate dal report
       ''' </summary>
       ReadOnly Property SupportedFunctions() As Jallavik.Framework.UI.Reports.Enums.enReportExtendedFunctionType Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.SupportedFunctions
           Get
               ' Capabilities are combined as flags with a bitwise Or, so the result carries both
               ' AutoTranslate and Parameters at once. QueryGenerator is absent because this
               ' report does no loading of its own.
               Return enReportExtendedFunctionType.AutoTranslate Or enReportExtendedFunctionType.Parameters
           End Get
       End Property

       ''' <summary>
       ''' Nome dei metodi personalizzati
       ''' </summary>
       Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements Jallavik.Framework.UI.Reports.Interfaces.IReportWithExtendedFunctions.EvokeCustomMethod
           'Lo uso cosi' solo se avessi delle funzioni nel report...
           Return False
       End Function

	''' <summary>
	''' Short name of the report model. The setter discards whatever is assigned, so this property
	''' always yields docFTI01.rpt regardless of caller writes.
	''' </summary>
	Public Overrides Property ResourceName() As String
		Get
			Return "docFTI01.rpt"
		End Get
		Set(ByVal value As String)
			' Do nothing
		End Set
	End Property

    ''' <summary>
    ''' The getter is fixed at True and the setter body is empty, so assigning this property has no
    ''' effect at any time.
    ''' </summary>
    Public Overrides Property NewGenerator() As Boolean
        Get
               Return True
        End Get
        Set (ByVal Value As Boolean)
        End Set
    End Property

       ''' <summary>
       ''' Namespace-qualified counterpart of ResourceName; both must name the same .rpt file. As
       ''' with ResourceName, the setter ignores any assigned value.
       ''' </summary>
       Public Overrides Property FullResourceName() As String
           Get
               Return "Jallavik.Macchine.Reports.docFTI01.rpt"
           End Get
           Set(ByVal value As String)
               ' Do nothing
           End Set
       End Property


	''' <summary>
	''' Each section accessor indexes ReportDefinition.Sections by position, so it depends on the
	''' section order inside docFTI01.rpt. Adding, removing or reordering a section in the model
	''' shifts what every later property returns. The attributes hide these properties from the
	''' property grid and from designer serialization.
	''' </summary>
	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property ReportHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Index 0 is the first section stored in the model, the report header.
			Return Me.ReportDefinition.Sections(0)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property PageHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Page headers occupy indexes 1 to 3 in the order of their numbered names.
			Return Me.ReportDefinition.Sections(1)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property PageHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(2)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property PageHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(3)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' From here on, detail section names do not follow index order. DetailSection1 is
			' index 4, DetailSection5 to 7 sit at indexes 5 to 7, and DetailSection4, 3 and 2
			' follow at 8, 9 and 10.
			Return Me.ReportDefinition.Sections(4)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection5() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(5)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection6() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(6)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection7() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(7)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection4() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection4 comes after DetailSection7 at index 8, so the number in a name says
			' nothing about its position.
			Return Me.ReportDefinition.Sections(8)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			Return Me.ReportDefinition.Sections(9)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection2() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection2 is index 10, near the end of the detail block rather than right after
			' DetailSection1.
			Return Me.ReportDefinition.Sections(10)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property DetailSection8() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' DetailSection8 at index 11 is the last detail section before the report footer.
			Return Me.ReportDefinition.Sections(11)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property ReportFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' In this model the report footer at index 12 comes before both page footers.
			Return Me.ReportDefinition.Sections(12)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property PageFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' PageFooterSection3 sits at index 13, ahead of PageFooterSection1, so the footer
			' numbering is also out of positional order.
			Return Me.ReportDefinition.Sections(13)
		End Get
	End Property

	<System.ComponentModel.Browsable(false),
	 System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
	Public ReadOnly Property PageFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
		Get
			' Index 14 is the highest one used, so the loaded model must hold at least 15 sections
			' for every accessor to resolve.
			Return Me.ReportDefinition.Sections(14)
		End Get
	End Property

End Class
