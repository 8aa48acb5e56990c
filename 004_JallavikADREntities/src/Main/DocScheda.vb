' Holds one material safety sheet row that belongs to a parent document, and builds the
' description line for a transport document from it. The constructors copy UN master data and,
' optionally, CALVIVAN data from DataRows. They pick the description columns by the localisation
' code and set Etichetta4 to "MC" under special provision 580. GetSupportedLocalisation narrows
' any localisation code to "IT" or "EN". GetDefaultDDT joins the UN number, waste word,
' description, technical name, labels, GI and tunnel code in a fixed order, picking its wording
' from Localizzazione.
#Region "Imports"

Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Text
Imports System.Xml.Serialization
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.App

#End Region

Namespace Main
    ''' <summary>
    ''' Scheda di sicurezza del materiale.
    ''' </summary>
    ''' <remarks>
    ''' Un documento puo' avere piu' schede di sicurezza legate a sé.
    ''' </remarks>
    <Table("DocScheda")>
    Public Class DocScheda
        Inherits Framework.Data.Entities.EntityBase
        Implements IDocumentEntity

#Region "Constructors"

        ''' <summary>
        ''' <inheritdoc cref="DocScheda"/>
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' <inheritdoc cref="DocScheda"/>
        ''' </summary>
        ''' <param name="rowCurrentONU">Riga anagrafica UN corrente da cui inizializzare i dati della scheda materiale</param>
        Public Sub New(rowCurrentONU As DataRow)
            ' Passes no CALVIVAN row, so IDCER, CALVIVAN and CERDS stay Nothing.
            Me.New(rowCurrentONU, Nothing)
        End Sub

        ''' <summary>
        ''' <inheritdoc cref="DocScheda"/>
        ''' </summary>
        ''' <param name="rowCurrentONU">Riga anagrafica UN corrente da cui inizializzare i dati della scheda materiale</param>
        ''' <param name="rowCurrentCALVIVAN">Riga anagrafica Rifiuto corrente da cui inizializzare i dati della scheda materiale</param>
        Public Sub New(rowCurrentONU As DataRow, rowCurrentCALVIVAN As DataRow)

            Me.New()

            ' The code is uppercased but not narrowed to IT/EN. A value such as "FR" is kept as
            ' is, and the column choices below treat any value other than "IT" as English.
            Me.Localizzazione = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant())

            'Componenti derivanti dalla ONU
            If (rowCurrentONU IsNot Nothing) Then

                ' For example, "IT" reads the ONUDS column, while "EN" or any other code reads
                ' Description. The text read is uppercased.
                Dim columnON As String = If(Me.Localizzazione = "IT", "ONUDS", "Description")

                ' ID is converted without a null check, so the row must carry a non-null ID or the
                ' cast throws.
                Me.IDONU = CType(rowCurrentONU("ID"), Integer)
                ' Each optional column maps DBNull to Nothing, so a missing value leaves the
                ' property null rather than holding DBNull.
                Me.ONU = If(rowCurrentONU.IsNull("ONU"), Nothing, rowCurrentONU("ONU"))
                Me.ONUDS = If(rowCurrentONU.IsNull(columnON), Nothing, rowCurrentONU(columnON).ToString().ToUpperInvariant())
                Me.Classe = If(rowCurrentONU.IsNull("Classe"), Nothing, rowCurrentONU("Classe"))
                Me.GI = If(rowCurrentONU.IsNull("GI"), Nothing, rowCurrentONU("GI"))
                Me.Kemler = If(rowCurrentONU.IsNull("Kemler"), Nothing, rowCurrentONU("Kemler"))
                Me.CodiceClassificazione = If(rowCurrentONU.IsNull("CodiceClassificazione"), Nothing, rowCurrentONU("CodiceClassificazione"))
                Me.QTALimitate = If(rowCurrentONU.IsNull("QTALimitate"), Nothing, rowCurrentONU("QTALimitate"))
                Me.QTAEsenti = If(rowCurrentONU.IsNull("QTAEsenti"), Nothing, rowCurrentONU("QTAEsenti"))
                Me.CodiceRestrizioneGalleria = If(rowCurrentONU.IsNull("CodiceRestrizioneGalleria"), Nothing, rowCurrentONU("CodiceRestrizioneGalleria"))

                Me.Etichetta1 = If(rowCurrentONU.IsNull("Etichetta1"), Nothing, rowCurrentONU("Etichetta1"))
                Me.Etichetta2 = If(rowCurrentONU.IsNull("Etichetta2"), Nothing, rowCurrentONU("Etichetta2"))
                Me.Etichetta3 = If(rowCurrentONU.IsNull("Etichetta3"), Nothing, rowCurrentONU("Etichetta3"))
                Me.Etichetta4 = If(rowCurrentONU.IsNull("Etichetta4"), Nothing, rowCurrentONU("Etichetta4"))

                'Applica il controllo automatico sulla serie di dati previsti dalla UN
                If (Not rowCurrentONU.IsNull("DisposizioniSpeciali")) Then
                    ' The raw provision text is kept. GetDefaultDDT later searches the same text
                    ' for "274".
                    Me.DisposizioniSpeciali = CType(rowCurrentONU("DisposizioniSpeciali"), String)
                    ' This is a substring test. For example, "274 580" matches, and if the row's
                    ' Etichetta4 is null the fourth label becomes "MC". A non-null Etichetta4 from
                    ' the row is never replaced.
                    If (Me.DisposizioniSpeciali.Contains("580") AndAlso
                        rowCurrentONU.IsNull("Etichetta4")) Then
                        Me.Etichetta4 = "MC"
                    End If
                End If

                'Tracking delle revisioni dell'entita' base
                Me.IDRevisione = If(rowCurrentONU.IsNull("IDRevisione"), 0, CType(rowCurrentONU("IDRevisione"), Integer))

            End If

            'Componenti derivanti dalla CALVIVAN
            If (rowCurrentCALVIVAN IsNot Nothing) Then

                ' Uses the same rule as the UN description: "IT" reads Rifiuto, and any other code
                ' reads Waste.
                Dim columnCALVIVAN As String = If(Me.Localizzazione = "IT", "Rifiuto", "Waste")

                ' Same precondition as IDONU: a null ID in the CALVIVAN row makes the cast throw.
                Me.IDCER = CType(rowCurrentCALVIVAN("ID"), Integer)
                Me.CALVIVAN = If(rowCurrentCALVIVAN.IsNull("CALVIVAN"), Nothing, rowCurrentCALVIVAN("CALVIVAN"))
                ' Unlike ONUDS, this description is stored without uppercasing.
                Me.CERDS = If(rowCurrentCALVIVAN.IsNull(columnCALVIVAN), Nothing, rowCurrentCALVIVAN(columnCALVIVAN))


            End If

        End Sub

#End Region

#Region "Properties"

#Region "Interface Definitions"

        ''' <inheritdoc cref="Doc.GUID"/>
        ''' <remarks>
        ''' Alias necessario per gestione coerente tramite interfaccia del sottoinsieme di entita' facenti parte dello stesso documento
        ''' </remarks>
        Public Overrides Property [GUID] As Guid Implements IDocumentEntity.GUID
            Get
                ' Reads and writes go straight to the base entity, so the interface and the base
                ' class share one GUID value.
                Return MyBase.GUID
            End Get
            Set(value As Guid)
                MyBase.GUID = value
            End Set
        End Property

#End Region

        ''' <inheritdoc cref="Doc.GUID"/>
        ''' <remarks>Relativo al documento padre</remarks>
        Public Property GUIDP_Doc As Guid Implements IDocumentEntity.GUIDP_Doc
        ''' <summary>
        ''' Filled from the CALVIVAN row's ID by the two-row constructor.
        ''' </summary>
        Public Property IDCER As Integer?
        ''' <summary>
        ''' Filled from the UN row's ID when a UN row is given.
        ''' </summary>
        Public Property IDONU As Integer?
        Public Property IDCaraPericolo As Integer?

        <StringLength(255)>
        Public Property StatoFisico As String

        <StringLength(5)>
        Public Property CaraPericolo As String
        <StringLength(60)>
        Public Property CaraPericoloSec As String
        Public Property UltIstruzioni As String
        Public Property InfoEmergenza As String
        <StringLength(6)>
        Public Property CALVIVAN As String
        Public Property CERDS As String

        <StringLength(4)>
        Public Property ONU As String
        Public Property ONUDS As String
        <StringLength(5)>
        Public Property Classe As String
        <StringLength(5)>
        Public Property GI As String
        <StringLength(10)>
        Public Property Kemler As String
        <StringLength(7)>
        Public Property CodiceClassificazione As String
        <StringLength(50)>
        Public Property DisposizioniSpeciali As String
        <StringLength(30)>
        Public Property QTALimitate As String
        <StringLength(50)>
        Public Property QTAEsenti As String
        <StringLength(10)>
        Public Property CodiceRestrizioneGalleria As String

        ''' <summary>
        ''' Eventuale colore della merce
        ''' </summary>
        <StringLength(255)>
        Public Property Colore As String

        ''' <summary>
        ''' Eventuale odore della merce
        ''' </summary>
        <StringLength(255)>
        Public Property Odore As String

        ''' <summary>
        ''' Eventuale dettaglio sul nome tecnico
        ''' </summary>
        <StringLength(255)>
        Public Property NomeTecnico As String

        Public Property ModTrasporto As Byte?

        <StringLength(15)>
        Public Property Etichetta1 As String
        <StringLength(15)>
        Public Property Etichetta2 As String
        <StringLength(15)>
        Public Property Etichetta3 As String
        <StringLength(15)>
        Public Property Etichetta4 As String

        ''' <summary>
        ''' Computed from the four label columns and not stored as its own column.
        ''' </summary>
        <NotMapped>
        Public ReadOnly Property Etichette As List(Of String)
            Get
                ' Keeps label order and drops null or empty entries. For example, " 3 ", Nothing,
                ' "8" and "" give {"3", "8"} after trimming and uppercasing.
                Return New List(Of String)(4) From {Etichetta1, Etichetta2, Etichetta3, Etichetta4} _
                    .Where(Function(e) (e IsNot Nothing AndAlso Not String.IsNullOrEmpty(e))) _
                    .Select(Function(et) et.Trim.ToUpperInvariant()).ToList()
            End Get
        End Property

        ''' <summary>
        ''' Eventuale dettaglio sul trasportatore
        ''' </summary>
        <StringLength(255)>
        Public Property Trasportatore As String

        ''' <summary>
        ''' Eventuale relazione con DDT
        ''' </summary>
        Public Property DDT As String

        ''' <summary>
        ''' Lingua della scheda
        ''' </summary>
        <StringLength(50)>
        Public Property Lingua As String

        ''' <summary>
        ''' Piu' mantenimento dell'informazione sulla revisione del documento 
        ''' tramite classificatore corrispondente al documento impattato
        ''' </summary>
        Public Property IDRevisione As Integer?

        ''' <summary>
        ''' Codifica della lingua di localizzazione
        ''' </summary>
        ''' <remarks>
        ''' Il valore recuperato includera' uno dei codici ISO (3166-1 alpha 2):
        ''' https://www.geonames.org/countries/
        ''' <list type="bullet">
        ''' <item>"IT" - Italia</item>
        ''' <item>"EN" - Inghilterra</item>
        ''' </list>
        ''' </remarks>
        <StringLength(2)>
        Public Property Localizzazione As String Implements IDocumentEntity.Localizzazione

#Region "Relazioni"

        ''' <summary>
        ''' Excluded from XML serialization, so serializing a sheet does not pull in its parent
        ''' document.
        ''' </summary>
        <XmlIgnore>
        Public Overridable Property Doc As Doc Implements IDocumentEntity.Doc

#End Region

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Returns only "IT" or "EN", so callers can rely on one of those two codes.
        ''' </summary>
        Public Function GetSupportedLocalisation() As String Implements IDocumentEntity.GetSupportedLocalisation

            ' A null application localisation becomes empty here, so ToUpperInvariant does not
            ' fail.
            Dim currLoc As String = If(BaseApp.Localisation, String.Empty).ToUpperInvariant()

            ' A stored value wins even when it is empty. For example, Localizzazione "" with
            ' application "EN" leaves currLoc empty, and the check below turns it into "IT".
            If (Me.Localizzazione IsNot Nothing) Then
                currLoc = Me.Localizzazione.ToUpperInvariant()
            End If

            If (String.IsNullOrEmpty(currLoc)) Then
                currLoc = "IT"
            End If

            ' Any other code falls back to English. For example, "de" becomes "DE" and then "EN".
            If (Not (currLoc = "IT" OrElse currLoc = "EN")) Then
                currLoc = "EN"
            End If

            Return currLoc

        End Function

        ''' <summary>
        ''' Returns the assembled line, or an empty string if building it throws.
        ''' </summary>
        Public Function GetDefaultDDT() As String

            Dim output As String = String.Empty

            Try

                Dim str As New StringBuilder("UN")

                ' The UN number is trimmed, and an empty or null value adds nothing after the "UN"
                ' prefix.
                Dim currONU As String = If(String.IsNullOrEmpty(Me.ONU), String.Empty, Me.ONU.Trim())
                ' Only "IT" selects Italian wording below, and every other code produces the
                ' English text.
                Dim currLoc As String = If(String.IsNullOrEmpty(Me.Localizzazione), "IT", Me.Localizzazione.Trim().ToUpperInvariant())

                Dim etch1 As String = String.Empty
                ' Collects the labels after the first one. They are printed later inside a single
                ' pair of parentheses.
                Dim etchOther As New List(Of String)(3)

                ' Walking labels 1 to 4 in order means the first label that is kept becomes the
                ' primary one.
                For i As Integer = 1 To 4

                    Dim curVal As String = String.Empty

                    Select Case (i)
                        Case 1 : curVal = If(String.IsNullOrEmpty(Me.Etichetta1), String.Empty, Me.Etichetta1.Trim().ToUpperInvariant())
                        Case 2 : curVal = If(String.IsNullOrEmpty(Me.Etichetta2), String.Empty, Me.Etichetta2.Trim().ToUpperInvariant())
                        Case 3 : curVal = If(String.IsNullOrEmpty(Me.Etichetta3), String.Empty, Me.Etichetta3.Trim().ToUpperInvariant())
                        Case 4 : curVal = If(String.IsNullOrEmpty(Me.Etichetta4), String.Empty, Me.Etichetta4.Trim().ToUpperInvariant())
                    End Select

                    If Not String.IsNullOrEmpty(curVal) Then
                        'Esclusione delle etichette non utili
                        If curVal = "AA" Then
                            ' A label equal to "AA" ends in this branch whatever the UN number is,
                            ' so it never reaches etch1 or etchOther.
                            If currONU = "3077" Or currONU = "3082" Then
                                'Skip
                            End If
                        ElseIf String.IsNullOrEmpty(etch1) Then
                            'Eventuale etichetta 1 da mettere dentro al primo gruppo di classificazione
                            etch1 = curVal
                        Else
                            'Alternative etichette che andranno tra le parentesi adiacenti
                            etchOther.Add(curVal)
                        End If
                    End If

                Next

                'Preparazione della stringa
                If Not String.IsNullOrEmpty(currONU) Then
                    str.AppendFormat(" {0}", currONU)
                End If

                ' "RIFIUTO"/"WASTE" is driven by the CALVIVAN code alone and sits between the UN number
                ' and the description.
                If Not String.IsNullOrEmpty(Me.CALVIVAN) Then
                    ' The waste word depends only on CALVIVAN being non-empty and comes right
                    ' after the UN number.
                    str.Append(If(currLoc = "IT", " RIFIUTO", " WASTE"))
                End If
                If Not String.IsNullOrEmpty(Me.ONUDS) Then
                    str.AppendFormat(" {0}",
                                     Me.ONUDS)
                End If
                ' The technical name is printed only when the provision text contains "274" and a
                ' name is present. It is wrapped in parentheses and uppercased.
                If Not String.IsNullOrEmpty(Me.DisposizioniSpeciali) AndAlso
                   Me.DisposizioniSpeciali.Contains("274") AndAlso
                   Not String.IsNullOrEmpty(Me.NomeTecnico) Then

                    str.AppendFormat(" ({0})", Me.NomeTecnico.ToUpperInvariant())

                End If
                If Not String.IsNullOrEmpty(etch1) Then
                    str.AppendFormat(" {0}",
                                 etch1)
                End If
                ' For example, with labels "3", "6.1" and "8", etch1 is "3" and this block appends
                ' " (6.1, 8)".
                If etchOther.Count > 0 Then
                    Dim isfirst As Boolean = True
                    For Each item In etchOther
                        If isfirst Then
                            str.Append(" (")
                        Else
                            str.Append(", ")
                        End If

                        str.Append(item)

                        isfirst = False
                    Next
                    str.Append(")")
                End If

                If Not String.IsNullOrEmpty(Me.GI) Then
                    ' For example, GI "II" appends ", G.I. II" in Italian or ", P.G. II"
                    ' otherwise. Full trace: UN 1203, description BENZINA, label 3, GI II, tunnel
                    ' D/E and IT give "UN 1203 BENZINA 3, G.I. II, (D/E)".
                    str.AppendFormat(If(currLoc = "IT", ", G.I. {0}", ", P.G. {0}"),
                                 Me.GI)
                End If
                ' Unlike the other fields, this one is skipped when it is whitespace only, so a
                ' blank tunnel code adds no empty parentheses.
                If Not String.IsNullOrWhiteSpace(Me.CodiceRestrizioneGalleria) Then
                    str.AppendFormat(", ({0})", Me.CodiceRestrizioneGalleria)
                End If


                output = str.ToString()

            Catch ex As Exception

                ' Any failure while building is logged and yields an empty string instead of a
                ' partial line.
                output = String.Empty

                'Log dell'eccezione
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

            Return output

        End Function

#End Region

    End Class
End Namespace
