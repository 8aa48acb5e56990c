' Wraps the docDC002.rpt Crystal Reports layout as a typed report class and registers it, through
' two attributes, with Italian and English titles and descriptions. The report framework reaches
' it through IReportWithExtendedFunctions. Translation and parameter access go to a
' clReportClassHelper that is created on first use and bound to this instance. Query execution and
' custom methods return False and do nothing. The resource names and the generator flag are fixed
' values whose setters discard input, and the remaining properties expose each layout section by
' its position in ReportDefinition.Sections.
Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Attributes


''' <summary>
''' Both registrations pass the same identifying arguments and differ only in the title, description
''' and display texts and in the language code, "it" or "en".
''' </summary>
<FMWReportAttribute(22, "docDC001", "DOCFTDC002", "Dichiarazione CE di Conformità (lingua del documento)", "Dichiarazione CE di Conformità (All. II.a Dir. 2006/42/CE) nella lingua specificata del documento (italiano, inglese, tedesco, francese, spagnolo). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", "docDC001_IT_01", "", "Dichiarazione CE di Conformità", "it", 1)>
<FMWReportAttribute(22, "docDC001", "DOCFTDC002", "EC Declaration of Conformity (language of the document)", "EC Declaration of Conformity (Annex II.a Dir. 2006/42/EC) in the specified document language (English, Italian, German, French, Spanish). The other languages may require a third-party automatic translation service.", "docDC001_IT_01", "", "EC Declaration of Conformity", "en", 1)>
<ToolboxItem(False)> _
Public Class docDC002
  Inherits ReportClass
  Implements IReportWithExtendedFunctions

#Region " Helper "

  ''' <summary>
  ''' Backing field for Helper. It stays Nothing until Helper is first read, then holds the one
  ''' helper that every member below uses.
  ''' </summary>
  Private cHelper As clReportClassHelper = Nothing

  ''' <summary>
  ''' Builds the helper on first access, passing this report so the helper works on this instance,
  ''' and returns that same object on every later call.
  ''' </summary>
  Public ReadOnly Property Helper() As clReportClassHelper
    Get
      If cHelper Is Nothing Then

        cHelper = New clReportClassHelper(Me)

      End If

      Return cHelper

    End Get
  End Property

#End Region

#Region " IReportWithExtendedFunctions "

  ''' <summary>
  ''' Translation is handed entirely to the helper, and its Boolean result is passed back unchanged.
  ''' </summary>
  Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate

    Return Me.Helper.TranslateReport

  End Function

  ''' <summary>
  ''' Always returns False and runs nothing.
  ''' </summary>
  Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery

    Return False

  End Function

  ''' <summary>
  ''' Indexed by parameter name. Reads and writes both go straight to the helper's ReportParameter,
  ''' so the lookup rules and the handling of an unknown name belong to the helper.
  ''' </summary>
  Public Property Parameter(ByVal sName As String) As Object Implements IReportWithExtendedFunctions.Parameter
    Get
      Return Me.Helper.ReportParameter(sName)
    End Get
    Set(ByVal value As Object)
      Me.Helper.ReportParameter(sName) = value
    End Set
  End Property

  ''' <summary>
  ''' Flags value combined with Or, so a caller tests each capability bit on its own. This report
  ''' sets the AutoTranslate and QueryGenerator bits.
  ''' </summary>
  Public ReadOnly Property SupportedFunctions() As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
    Get

      Return (enReportExtendedFunctionType.AutoTranslate Or _
              enReportExtendedFunctionType.QueryGenerator)

    End Get
  End Property

  ''' <summary>
  ''' Ignores sMethodName and returns False for any name, including Nothing.
  ''' </summary>
  Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod

    Return False

  End Function

#End Region

  ''' <summary>
  ''' Only runs the ReportClass constructor. The helper is built later, on the first read of Helper.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub


  ''' <summary>
  ''' Fixed file name of the layout. The setter throws assignments away, so the name can change only
  ''' by editing this getter, together with FullResourceName.
  ''' </summary>
  Public Overrides Property ResourceName() As String
      Get
          Return "docDC002.rpt"
      End Get
      Set(ByVal value As String)
          ' Do nothing
      End Set
  End Property

  ''' <summary>
  ''' Always True. The setter discards any value.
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
  ''' This is the namespace joined to ResourceName: "Jallavik.Macchine.Reports" &amp; "." &amp;
  ''' "docDC002.rpt". Renaming the namespace or the .rpt file means updating both properties.
  ''' </summary>
  Public Overrides Property FullResourceName() As String
      Get
          Return "Jallavik.Macchine.Reports.docDC002.rpt"
      End Get
      Set(ByVal value As String)
          ' Do nothing
      End Set
  End Property

  ''' <summary>
  ''' Each section property returns the section at a fixed position in ReportDefinition.Sections.
  ''' Positions follow the order in which the sections are stored in docDC002.rpt, not the number in
  ''' the property name. Browsable(False) and Hidden serialization keep these properties out of the
  ''' property grid and out of generated designer code.
  ''' </summary>
  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ReportHeaderSection1() As Section
      Get
          Return Me.ReportDefinition.Sections(0)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageHeaderSection1() As Section
      Get
          Return Me.ReportDefinition.Sections(1)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageHeaderSection2() As Section
      Get
          Return Me.ReportDefinition.Sections(2)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageHeaderSection3() As Section
      Get
          Return Me.ReportDefinition.Sections(3)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection15() As Section
      Get
          ' An example of the name and position mismatch: DetailSection15 sits at position 4,
          ' ahead of DetailSection1 at 5.
          Return Me.ReportDefinition.Sections(4)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection1() As Section
      Get
          Return Me.ReportDefinition.Sections(5)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection2() As Section
      Get
          Return Me.ReportDefinition.Sections(6)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection3() As Section
      Get
          Return Me.ReportDefinition.Sections(7)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection4() As Section
      Get
          Return Me.ReportDefinition.Sections(8)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection5() As Section
      Get
          Return Me.ReportDefinition.Sections(9)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection6() As Section
      Get
          Return Me.ReportDefinition.Sections(10)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection13() As Section
      Get
          ' DetailSection13, 14 and 11 fill positions 11 to 13, between DetailSection6 and
          ' DetailSection7, again following the stored layout order.
          Return Me.ReportDefinition.Sections(11)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection14() As Section
      Get
          Return Me.ReportDefinition.Sections(12)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection11() As Section
      Get
          Return Me.ReportDefinition.Sections(13)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection7() As Section
      Get
          Return Me.ReportDefinition.Sections(14)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection8() As Section
      Get
          Return Me.ReportDefinition.Sections(15)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection12() As Section
      Get
          Return Me.ReportDefinition.Sections(16)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection9() As Section
      Get
          Return Me.ReportDefinition.Sections(17)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection10() As Section
      Get
          Return Me.ReportDefinition.Sections(18)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property DetailSection16() As Section
      Get
          Return Me.ReportDefinition.Sections(19)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property ReportFooterSection1() As Section
      Get
          ' The report footer at 20 and the page footers at 21 and 22 end the list, giving 23
          ' sections. Adding or removing a section in the .rpt shifts every later position, so
          ' these getters would then point at the wrong sections until they are renumbered.
          Return Me.ReportDefinition.Sections(20)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageFooterSection2() As Section
      Get
          Return Me.ReportDefinition.Sections(21)
      End Get
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public ReadOnly Property PageFooterSection3() As Section
      Get
          Return Me.ReportDefinition.Sections(22)
      End Get
  End Property

End Class
