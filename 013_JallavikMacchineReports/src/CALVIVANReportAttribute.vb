''' <summary>
''' Attribute to tag a Crystal Report Class
''' </summary>
''' <remarks></remarks>
<System.AttributeUsage(AttributeTargets.Class Or AttributeTargets.Struct, Inherited:=True, AllowMultiple:=True)> _
    Public Class CALVIVANReportAttribute
    Inherits System.Attribute
    Implements IComparable(Of CALVIVANReportAttribute)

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
    ''' The only constructor, so each use of the attribute must pass all nine values positionally;
    ''' they are stored exactly as given, with no checks, so Nothing is kept as Nothing.
    ''' </summary>
    Public Sub New(ByVal nomeclasse As String, ByVal oggetto As String, ByVal override As Boolean, ByVal titolo As String, ByVal descrizione As String, ByVal preview As String, ByVal recordselectionformula As String, ByVal dbversionrequired As Integer, ByVal localisation As String)
        MyBase.New()
        sNomeClasse = nomeclasse
        sOggetto = oggetto
        boOverride = override
        sTitolo = titolo
        sDescrizione = descrizione
        sPreview = preview
        sRecordSelectionFormula = recordselectionformula
        iDBVersionRequired = dbversionrequired
        sLocalisation = localisation
    End Sub


    ''' <summary>
    ''' All properties are read-only, so an instance cannot change after construction.
    ''' </summary>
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

    Public ReadOnly Property [Override]() As Boolean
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

    ''' <summary>
    ''' The number passed as dbversionrequired is returned unchanged; the class itself never
    ''' compares it against anything.
    ''' </summary>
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

    ''' <summary>
    ''' Orders attributes only by Oggetto, using String.CompareTo, which is culture-sensitive. For
    ''' example, "Ordini" against "Clienti" gives a positive result, so "Clienti" sorts first. Two
    ''' attributes with equal Oggetto compare as 0 whatever their other fields, which matters
    ''' because a class can carry several of these attributes. A Nothing Oggetto on this instance,
    ''' or a Nothing other, raises NullReferenceException.
    ''' </summary>
    Public Function CompareTo(ByVal other As CALVIVANReportAttribute) As Integer Implements IComparable(Of CALVIVANReportAttribute).CompareTo
        Return Oggetto.CompareTo(other.Oggetto)
    End Function
End Class
