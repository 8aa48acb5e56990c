' Wraps the docDC003.rpt Crystal Reports layout as a typed report class registered under Italian
' and English texts. Through IReportWithExtendedFunctions, translation and named parameters are
' forwarded to a helper created on first use, and query execution and custom methods answer False.
' Resource names and the generator flag are constants with no-op setters. The section properties
' map to fixed positions in ReportDefinition.Sections, so they follow the section order stored in
' the .rpt.
Imports System.ComponentModel
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.UI.Reports.Attributes

''' <summary>
''' The two attributes share every identifying argument and differ only in their texts and their
''' language code, "it" or "en".
''' </summary>
<FMWReportAttribute(22, "docDC001", "DOCFTDC003", "Dichiarazione CE di Conformità (lingua del documento)", "Dichiarazione CE di Conformità (All. II.a Dir. 2006/42/CE) nella lingua specificata del documento (italiano, inglese, tedesco, francese, spagnolo). Per le altre lingue può essere richiesto l'utilizzo di un servizio di traduzione automatica di terze parti.", "docDC001_IT_01", "", "Dichiarazione CE di Conformità", "it", 1)>
<FMWReportAttribute(22, "docDC001", "DOCFTDC003", "EC Declaration of Conformity (language of the document)", "EC Declaration of Conformity (Annex II.a Dir. 2006/42/EC) in the specified document language (English, Italian, German, French, Spanish). The other languages may require a third-party automatic translation service.", "docDC001_IT_01", "", "EC Declaration of Conformity", "en", 1)>
<ToolboxItem(False)> _
Public Class docDC003
  Inherits ReportClass
  Implements IReportWithExtendedFunctions

#Region " Helper "

  ''' <summary>
  ''' Stays Nothing until Helper is read, then keeps the single helper instance for this report.
  ''' </summary>
  Private cHelper As clReportClassHelper = Nothing

  ''' <summary>
  ''' Lazily creates the helper around this report on the first read and reuses it afterwards, so
  ''' its state lasts as long as the report object.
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
  ''' The result is whatever the helper's TranslateReport returns.
  ''' </summary>
  Public Function AutoTranslate() As Boolean Implements IReportWithExtendedFunctions.AutoTranslate

    Return Me.Helper.TranslateReport

  End Function

  ''' <summary>
  ''' Does no work and returns False in every case.
  ''' </summary>
  Public Function ExecuteQuery() As Boolean Implements IReportWithExtendedFunctions.ExecuteQuery

    Return False

  End Function

  ''' <summary>
  ''' The parameter name is passed through untouched in both directions, so the helper decides how a
  ''' name is matched and what happens when it is unknown.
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
  ''' The two capability flags are joined with Or into one value, and callers check each bit on its
  ''' own.
  ''' </summary>
  Public ReadOnly Property SupportedFunctions() As enReportExtendedFunctionType Implements IReportWithExtendedFunctions.SupportedFunctions
    Get

      Return (enReportExtendedFunctionType.AutoTranslate Or _
              enReportExtendedFunctionType.QueryGenerator)

    End Get
  End Property

  ''' <summary>
  ''' The method name is not examined, and any input yields False.
  ''' </summary>
  Public Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean Implements IReportWithExtendedFunctions.EvokeCustomMethod

    Return False

  End Function

#End Region

  ''' <summary>
  ''' Constructing the report does not touch the helper; it appears only when Helper is first used.
  ''' </summary>
  Public Sub New()
    MyBase.New()
  End Sub


''' <summary>
''' Constant file name of the layout. Assigned values are discarded.
''' </summary>
Public Overrides Property ResourceName() As String
  Get
      Return "docDC003.rpt"
  End Get
  Set(ByVal value As String)
      ' Do nothing
  End Set
End Property

''' <summary>
''' Reports True whatever is assigned.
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
''' "Jallavik.Macchine.Reports" &amp; "." &amp; ResourceName. Renaming the namespace or the .rpt
''' file means updating both properties.
''' </summary>
Public Overrides Property FullResourceName() As String
  Get
      Return "Jallavik.Macchine.Reports.docDC003.rpt"
  End Get
  Set(ByVal value As String)
      ' Do nothing
  End Set
End Property

''' <summary>
''' Every section property indexes ReportDefinition.Sections by a fixed position taken from the
''' stored layout order. Browsable(False) and Hidden serialization keep these properties out of the
''' property grid and out of designer code.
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

''' <summary>
''' DetailSection6 sits at position 4, ahead of DetailSection1 at 5, because positions follow the
''' layout order rather than the names.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection6() As Section
  Get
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

''' <summary>
''' DetailSection11 takes position 10, between DetailSection5 and DetailSection7, in stored order.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection11() As Section
  Get
      Return Me.ReportDefinition.Sections(10)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection7() As Section
  Get
      Return Me.ReportDefinition.Sections(11)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection8() As Section
  Get
      Return Me.ReportDefinition.Sections(12)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection12() As Section
  Get
      Return Me.ReportDefinition.Sections(13)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection9() As Section
  Get
      Return Me.ReportDefinition.Sections(14)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection10() As Section
  Get
      Return Me.ReportDefinition.Sections(15)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property DetailSection13() As Section
  Get
      Return Me.ReportDefinition.Sections(16)
  End Get
End Property

''' <summary>
''' The report footer at 17 and the page footers at 18 and 19 close the list, giving 20 sections.
''' Inserting or removing a section in docDC003.rpt moves every later position, so these getters
''' then need renumbering.
''' </summary>
<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property ReportFooterSection1() As Section
  Get
      Return Me.ReportDefinition.Sections(17)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property PageFooterSection2() As Section
  Get
      Return Me.ReportDefinition.Sections(18)
  End Get
End Property

<Browsable(False)> _
<DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property PageFooterSection3() As Section
  Get
      Return Me.ReportDefinition.Sections(19)
  End Get
End Property

End Class
