''' <summary>
''' Attributo relativo ai report
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)>
Public Class CALVIVANReportAttribute : Inherits Attribute : Implements IComparable(Of CALVIVANReportAttribute)

  Private sNomeClasse As String = String.Empty
  Private sOggetto As String
  Private boOverride As Boolean
  Private sTitolo As String
  Private sDescrizione As String
  Private sPreview As String
  Private sRecordSelectionFormula As String = String.Empty
  Private iDBVersionRequired As Integer = 0
  Private sLocalisation As String = String.Empty

  ''' <summary>
  ''' All nine arguments are positional and required, so every use of the attribute must supply each
  ''' one. AttributeUsage lets several instances sit on one class or structure, and derived types
  ''' inherit them.
  ''' </summary>
  Public Sub New(ByVal nomeclasse As String, ByVal oggetto As String, ByVal override As Boolean, ByVal titolo As String, ByVal descrizione As String, ByVal preview As String, ByVal recordselectionformula As String, ByVal dbversionrequired As Integer, ByVal localisation As String)
    ' Every field is overwritten here, so the field initializers never outlive construction, and a
    ' Nothing argument stays Nothing.
    sNomeClasse = nomeclasse
    sOggetto = oggetto
    boOverride = override
    sTitolo = titolo
    sDescrizione = descrizione
    sPreview = preview
    sRecordSelectionFormula = recordselectionformula
    iDBVersionRequired = dbversionrequired
    sLocalisation = localisation
  End Sub 'New

  Public ReadOnly Property NomeClasse() As String
    Get
      Return sNomeClasse
    End Get
  End Property

  Public ReadOnly Property Oggetto() As String
    Get
      Return sOggetto
    End Get
  End Property

  Public ReadOnly Property Override() As Boolean
    Get
      Return boOverride
    End Get
  End Property

  Public ReadOnly Property Titolo() As String
    Get
      Return sTitolo
    End Get
  End Property

  Public ReadOnly Property Descrizione() As String
    Get
      Return sDescrizione
    End Get
  End Property

  Public ReadOnly Property Preview() As String
    Get
      Return sPreview
    End Get
  End Property

  Public ReadOnly Property RecordSelectionFormula() As String
    Get
      Return sRecordSelectionFormula
    End Get
  End Property

  Public ReadOnly Property DBVersionRequired() As Integer
    Get
      Return iDBVersionRequired
    End Get
  End Property

  Public ReadOnly Property Localisation() As String
    Get
      Return sLocalisation
    End Get
  End Property

  Public Function CompareTo(ByVal other As CALVIVANReportAttribute) As Integer Implements IComparable(Of CALVIVANReportAttribute).CompareTo
    ' Orders attributes by Oggetto using the culture-sensitive String.CompareTo, so sorting a list
    ' of them groups them by Oggetto; for example "A" against "B" returns a negative number. A
    ' Nothing other.Oggetto sorts first, because a string compared with Nothing returns 1. A
    ' Nothing Oggetto on this instance, or a Nothing other, throws NullReferenceException.
    Return Oggetto.CompareTo(other.Oggetto)
  End Function 'CompareTo


End Class 'CALVIVANReportAttribute
