' Builds and holds the training rows of a DocRelazione document, one per DipendenteFormazione.
' Each row copies the trainee's name and duties from the training's Dipendente, and the refresher,
' content, start date and duration from the training itself. The context GetDefault narrows the
' trainings to employees linked to the document's company and passes them to the array GetDefault.
' That overload builds each row with the document constructor and renumbers Ordine from 1. The
' document constructor chains to the training constructor for the key and the copied values, then
' links the row by GUIDP_Doc and Doc. Neither constructor fills Dipendente_FormazioneBase.
Imports C = Jallavik.Framework
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    <Table("DocRelazioneDipendenteFormazione")>
    Public Class DocRelazioneDipendenteFormazione
        Inherits C.Data.Entities.EntityBase                       ' eredita da classe base
        Implements IDocumentPageEntity(Of DocRelazione)           ' implementa interfaccia documenti

#Region "Proprietà ereditate da interfaccia per documenti"
        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc
#End Region

#Region "Proprietà tabella"
        <StringLength(200)>
        Public Property Dipendente_Nominativo As String
        Public Property TipoMansione_DS As String
        <StringLength(255)>
        Public Property Dipendente_FormazioneBase As String
        <StringLength(255)>
        Public Property DipendenteFormazione_Aggiornamento As String
        <StringLength(255)>
        Public Property DipendenteFormazione_Contenuto As String
        Public Property DipendenteFormazione_dtInizio As Date?
        Public Property DipendenteFormazione_Durata As Short?
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine
#End Region

#Region "Reverse navigation"
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc
#End Region

#Region "GetDefault"
        ''' <summary>
        ''' Nothing or an empty array in gives Nothing out. A doc that is not a DocRelazione fails
        ''' the DirectCast after boxing with InvalidCastException.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, cFormazioni() As DipendenteFormazione) As DocRelazioneDipendenteFormazione()
            Dim cEntities As List(Of DocRelazioneDipendenteFormazione) = Nothing

            If cFormazioni IsNot Nothing AndAlso cFormazioni.Count > 0 Then
                Dim o As Integer = 1
                For Each cFormazione In cFormazioni
                    Dim cEntity As New DocRelazioneDipendenteFormazione(cFormazione, DirectCast(CObj(doc), DocRelazione))
                    If cEntities Is Nothing Then
                        cEntities = New List(Of DocRelazioneDipendenteFormazione) From {cEntity}
                    Else
                        cEntities.Add(cEntity)
                    End If
                    ' Renumbers by input order, so the first training is 1 even if the document
                    ' already had rows and the constructor had set a higher Ordine.
                    cEntity.Ordine = o
                    o += 1
                Next
            End If

            If cEntities IsNot Nothing Then Return cEntities.ToArray()

            Return Nothing
        End Function

        ''' <summary>The rows of the trainings of the employees of the document's company.</summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, cContext As adrman) As DocRelazioneDipendenteFormazione()
            Dim gAzienda As Guid = cContext.GetDocumentAzienda(doc)
            ' A deferred query of employee keys that runs only inside the training filter when
            ' ToArray is called below, so both are evaluated together.
            Dim gDipendenti = cContext.relAziendaDipendente.Where(Function(r) r.GUIDP_Azienda = gAzienda).Select(Function(r) r.GUIDP_Entita)
            ' A training whose GUIDP_Dipendente is not among the company's employee keys is left
            ' out. When nothing matches, the result is Nothing.
            Return GetDefault(doc, cContext.DipendenteFormazione.Where(Function(f) gDipendenti.Contains(f.GUIDP_Dipendente)).ToArray())
        End Function
#End Region

#Region "Costruttori"
        Public Sub New()

        End Sub

        Public Sub New(cFormazione As DipendenteFormazione)
            Me.new()

            Me.GUID = Guid.NewGuid()

            If cFormazione IsNot Nothing Then

                ' Without a loaded Dipendente, name and duties stay Nothing, while the training's
                ' own values are still copied.
                If cFormazione.Dipendente IsNot Nothing Then
                    Me.Dipendente_Nominativo = cFormazione.Dipendente.DSComplete
                    Me.TipoMansione_DS = cFormazione.Dipendente.MansioniComplete
                End If

                If cFormazione.Aggiornamento IsNot Nothing Then Me.DipendenteFormazione_Aggiornamento = cFormazione.Aggiornamento
                If cFormazione.Contenuto IsNot Nothing Then Me.DipendenteFormazione_Contenuto = cFormazione.Contenuto
                If cFormazione.dtInizio IsNot Nothing Then Me.DipendenteFormazione_dtInizio = cFormazione.dtInizio
                ' Both sides are nullable Short, so a training with no duration leaves the column
                ' Nothing.
                If cFormazione.Durata IsNot Nothing Then Me.DipendenteFormazione_Durata = cFormazione.Durata

            End If
        End Sub

        Public Sub New(cFormazione As DipendenteFormazione, cDocRelazione As DocRelazione)
            Me.new(cFormazione)

            If cDocRelazione IsNot Nothing Then
                Me.GUIDP_Doc = cDocRelazione.GUID
                Me.Doc = cDocRelazione

                ' Places the row after the trainings already in the document's collection; with
                ' four present it gets 5.
                Me.Ordine = cDocRelazione.DocRelazioneDipendenteFormazione.Count + 1
            End If
        End Sub
#End Region

#Region "Override ereditate da Framework.Data.Entities.EntityBase"
        Public Overrides Function GetIconIndex() As Integer
            Return 106
        End Function
#End Region
    End Class

End Namespace
