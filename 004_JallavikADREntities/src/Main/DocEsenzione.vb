' Maps one row of the DocEsenzione table as a child of a Doc, linked through GUIDP_Doc and exposed
' through IDocumentEntity. Besides the stored columns, it computes two read-only values that are
' not mapped. Etichette collects the four label slots into one normalised list. DivietoDS turns
' the nullable Divieto byte into a fixed description. GetSupportedLocalisation resolves the
' language code, preferring the record's own Localizzazione over the application-wide setting.
' TrasportoRiga links the record to related rows.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    <Table("DocEsenzione")>
    Public Class DocEsenzione : Inherits EntityBase : Implements IDocumentEntity

        Public Sub New()
            ' The collection is created here so a newly built instance never holds Nothing in
            ' TrasportoRiga before anything is added or loaded.
            Me.TrasportoRiga = New HashSet(Of TrasportoRiga)
        End Sub

        ''' <summary>
        ''' The override only forwards to the base value; it exists so the inherited key can also
        ''' satisfy the interface member.
        ''' </summary>
        Public Overrides Property [GUID] As Guid Implements IDocumentEntity.GUID
            Get
                Return MyBase.GUID
            End Get
            Set(value As Guid)
                MyBase.GUID = value
            End Set
        End Property

        Public Property [GUIDP_Doc] As Guid Implements IDocumentEntity.GUIDP_Doc
        Public Property [IDCER] As Integer?
        Public Property [IDONU] As Integer?
        <StringLength(255)>
        Public Property [StatoFisico] As String
        Public Property [UltInformazioni] As String
        <StringLength(6)>
        Public Property [CALVIVAN] As String
        Public Property [CERDS] As String
        <StringLength(4)>
        Public Property [ONU] As String
        Public Property [ONUDS] As String
        <StringLength(5)>
        Public Property [Classe] As String
        <StringLength(5)>
        Public Property [GI] As String
        <StringLength(10)>
        Public Property [Kemler] As String
        <StringLength(15)>
        Public Property [Etichetta1] As String
        <StringLength(15)>
        Public Property [Etichetta2] As String
        <StringLength(15)>
        Public Property [Etichetta3] As String
        <StringLength(15)>
        Public Property [Etichetta4] As String

        <NotMapped>
        Public ReadOnly Property [Etichette] As List(Of String)
            Get
                ' A new list is built on every read, so changing it does not change the four label
                ' properties. Slots are read in order, null or empty ones are skipped, and kept
                ' values are trimmed and upper-cased. For example, " 3 ", Nothing, "6.1" and ""
                ' give {"3", "6.1"}. A slot holding only spaces passes the check and is added as
                ' an empty string.
                Dim l As List(Of String) = New List(Of String)(4)
                If Etichetta1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Etichetta1) Then l.Add(Etichetta1.Trim().ToUpperInvariant())
                If Etichetta2 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Etichetta2) Then l.Add(Etichetta2.Trim().ToUpperInvariant())
                If Etichetta3 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Etichetta3) Then l.Add(Etichetta3.Trim().ToUpperInvariant())
                If Etichetta4 IsNot Nothing AndAlso Not String.IsNullOrEmpty(Etichetta4) Then l.Add(Etichetta4.Trim().ToUpperInvariant())

                Return l
            End Get
        End Property

        Public Property [CT] As Integer?
        Public Property [Coefficiente] As Integer?
        <StringLength(5)>
        Public Property [UMCI] As String
        <StringLength(50)>
        Public Property [UMDS] As String
        Public Property [QTA] As Decimal?
        Public Property [QTAMax] As Decimal?
        Public Property [QTACalc] As Decimal?
        Public Property [Divieto] As Byte?

        <NotMapped>
        Public ReadOnly Property [DivietoDS] As String
            Get
                ' Nothing keeps the default "Calcolo vuoto". Only 0 and 1 have their own texts, so
                ' any other value, such as 2, yields "Nessuna riga selezionata!".
                Dim ds As String = "Calcolo vuoto"

                If Divieto IsNot Nothing Then
                    Select Case Divieto
                        Case 0 : ds = "NON in esenzione parziale per quantità limitate"
                        Case 1 : ds = "In esenzione parziale per quantità limitate"
                        Case Else : ds = "Nessuna riga selezionata!"
                    End Select
                End If

                Return ds
            End Get
        End Property

        Public Property [Ordine] As Byte?
        <StringLength(255)>
        Public Property [Trasportatore] As String
        Public Property [Selezionato] As Boolean?
        Public Property [IDRevisione] As Integer?
        <StringLength(2)>
        Public Property [Localizzazione] As String Implements IDocumentEntity.Localizzazione

        Public Function GetSupportedLocalisation() As String Implements IDocumentEntity.GetSupportedLocalisation
            ' The application setting is only the starting value; a null setting is treated as
            ' empty.
            Dim loc = If(App.BaseApp.Localisation, String.Empty).ToUpperInvariant()

            ' A non-null Localizzazione replaces the application value even when it is empty. In
            ' that case the next check turns it into "IT", whatever the application setting is.
            If Localizzazione IsNot Nothing Then
                loc = Localizzazione.ToUpperInvariant()
            End If

            If String.IsNullOrEmpty(loc) Then
                loc = "IT"
            End If

            ' The result is always "IT" or "EN". For example, "de" becomes "DE" and then falls
            ' back to "EN".
            If loc <> "IT" AndAlso loc <> "EN" Then loc = "EN"

            Return loc
        End Function

#Region "References"

        ''' <summary>
        ''' XmlIgnore keeps the navigation properties out of XML serialization, so only the scalar
        ''' columns are written.
        ''' </summary>
        <XmlIgnore>
        Public Overridable Property Doc As Doc Implements IDocumentEntity.Doc

        <XmlIgnore>
        Public Overridable Property TrasportoRiga As ICollection(Of TrasportoRiga)

#End Region

    End Class

End Namespace
