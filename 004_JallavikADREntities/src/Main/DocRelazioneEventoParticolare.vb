' Copies special events (EventoParticolare) into rows owned by a DocRelazione report, so the
' document keeps its own copy of each event's type description, start date, place, dynamics, cause
' and consequences. The shared GetDefault functions are the entry point. One picks the company's
' events from the context and passes them to the other. That one builds a row per event through
' the two-argument constructor, which first runs the one-argument copy constructor and then links
' the row to its document.
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations

Namespace Main

    <Table("DocRelazioneEventoParticolare")>
    Public Class DocRelazioneEventoParticolare
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazione)

#Region "Struttura Classe"

        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc

        <StringLength(50)>
        Public Property TipoEventoParticolare_DS As String
        Public Property EventoParticolare_dtInizio As Date?
        <StringLength(50)>
        Public Property EventoParticolare_Luogo As String
        <StringLength(255)>
        Public Property EventoParticolare_Dinamica As String
        <StringLength(255)>
        Public Property EventoParticolare_Causa As String
        <StringLength(255)>
        Public Property EventoParticolare_Conseguenze As String
        <StringLength(50)>
        Public Property RelazioneIncidente As String
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine

        Private _DocRelazione As DocRelazione
        ''' <summary>
        ''' XmlIgnore stops XML serialization from following the back-reference to the parent
        ''' document.
        ''' </summary>
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc
            Get
                Return _DocRelazione
            End Get
            Set(value As DocRelazione)
                _DocRelazione = value
            End Set
        End Property

#End Region

#Region "Costruttori"

        ''' <summary>
        '''   Costruttore di default
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Returns Nothing, not an empty array, when cEventi is Nothing or empty. Doc must be a
        ''' DocRelazione (or Nothing), or DirectCast throws.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {EntityBase, IDocumentEntity})(doc As TEntityParent, cEventi As EventoParticolare()) As DocRelazioneEventoParticolare()
            Dim l As List(Of DocRelazioneEventoParticolare) = Nothing
            If cEventi IsNot Nothing AndAlso cEventi.Length > 0 Then
                Dim n As Integer = 1
                For Each o In cEventi
                    Dim i As New DocRelazioneEventoParticolare(o, DirectCast(CObj(doc), DocRelazione))
                    If l Is Nothing Then
                        l = New List(Of DocRelazioneEventoParticolare) From {i}
                    Else
                        l.Add(i)
                    End If
                    ' Overwrites the Ordine set by the constructor, so rows are numbered by input
                    ' position: three events give 1, 2, 3. CByte throws OverflowException past 255
                    ' events.
                    i.Ordine = CByte(n)
                    n += 1
                Next
            End If
            If l IsNot Nothing Then
                Return l.ToArray
            End If
            Return Nothing
        End Function

        ''' <summary>The rows of the events of the document's company.</summary>
        Public Shared Function GetDefault(Of TEntityParent As {EntityBase, IDocumentEntity})(doc As TEntityParent, cContext As adrman) As DocRelazioneEventoParticolare()
            ' Only events whose GUIDP_Azienda matches the document's company are turned into rows.
            Dim gAzienda As Guid = cContext.GetDocumentAzienda(doc)
            Return GetDefault(doc, cContext.EventoParticolare.Where(Function(e) e.GUIDP_Azienda = gAzienda).ToArray())
        End Function

        Sub New(cEvento As EventoParticolare)
            Me.New()
            ' Every row gets a fresh key, even when cEvento is Nothing.
            GUID = Guid.NewGuid

            ' Null source values are skipped, so those properties stay Nothing. A Nothing event
            ' yields a row with only its GUID set.
            If cEvento IsNot Nothing Then
                If cEvento.TipoEventoParticolare IsNot Nothing Then
                    TipoEventoParticolare_DS = cEvento.TipoEventoParticolare.DS
                End If
                If cEvento.dtInizio.HasValue Then
                    EventoParticolare_dtInizio = cEvento.dtInizio
                End If
                If cEvento.Luogo IsNot Nothing Then
                    EventoParticolare_Luogo = cEvento.Luogo
                End If
                If cEvento.Dinamica IsNot Nothing Then
                    EventoParticolare_Dinamica = cEvento.Dinamica
                End If
                If cEvento.Causa IsNot Nothing Then
                    EventoParticolare_Causa = cEvento.Causa
                End If
                If cEvento.Conseguenze IsNot Nothing Then
                    EventoParticolare_Conseguenze = cEvento.Conseguenze
                End If
            End If

        End Sub

        ''' <summary>
        '''   Costruttore con parametro
        ''' </summary>
        ''' <param name="cDocRelazione"></param>
        Sub New(cEvento As EventoParticolare, cDocRelazione As DocRelazione)
            Me.New(cEvento)
            ' Without a document the row stays unlinked, with an empty GUIDP_Doc and an Ordine of
            ' 0.
            If cDocRelazione IsNot Nothing Then
                GUIDP_Doc = cDocRelazione.GUID
                Doc = cDocRelazione
                ' Places the row after the document's existing rows: with 2 already there, Ordine
                ' becomes 3. The row is not added to that collection here. CByte throws
                ' OverflowException once the count reaches 255.
                Ordine = CByte(cDocRelazione.DocRelazioneEventoParticolare.Count + 1)
            End If
        End Sub

#End Region

        Public Overrides Function GetIconIndex() As Integer
            ' Fixed value, the same for every row of this type.
            Return 109
        End Function

    End Class

End Namespace
