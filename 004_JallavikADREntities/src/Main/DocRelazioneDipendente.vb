' Builds and holds the employee rows of a DocRelazione document, each a snapshot of one
' Dipendente: its duties text, full name and tax code. The constructors leave the Colonna and DS
' columns unset. GetDefault with the context collects the Dipendente entities linked to the
' document's company through relAziendaDipendente and hands them to the array overload. That
' overload creates one row per employee and numbers the rows from 1. The document constructor runs
' the employee constructor first and then links the row to the document.
Imports C = Jallavik.Framework
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    <Table("DocRelazioneDipendente")>
    Public Class DocRelazioneDipendente
        Inherits C.Data.Entities.EntityBase                       ' eredita da classe base
        Implements IDocumentPageEntity(Of DocRelazione)           ' implementa interfaccia documenti

#Region "Proprietà ereditate da interfaccia per documenti"
        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc
#End Region

#Region "Proprietà tabella"
        Public Property TipoMansione_DS As String
        <StringLength(200)>
        Public Property Dipendente_Nominativo As String
        Public Property Colonna As Byte
        <StringLength(1024)>
        Public Property DS As String
        <StringLength(30)>
        Public Property Dipendente_CF As String
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine
#End Region

#Region "Reverse navigation"
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc
#End Region

#Region "GetDefault"
        ''' <summary>
        ''' A Nothing or empty input gives Nothing, not an empty array. The CObj step lets the
        ''' generic doc be cast to DocRelazione, and any other document type throws
        ''' InvalidCastException.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, cDipendenti() As Dipendente) As DocRelazioneDipendente()
            Dim cEntities As List(Of DocRelazioneDipendente) = Nothing

            If cDipendenti IsNot Nothing AndAlso cDipendenti.Count > 0 Then
                Dim o As Integer = 1
                For Each cDipendente In cDipendenti
                    Dim cEntity As New DocRelazioneDipendente(cDipendente, DirectCast(CObj(doc), DocRelazione))
                    If cEntities Is Nothing Then
                        cEntities = New List(Of DocRelazioneDipendente) From {cEntity}
                    Else
                        cEntities.Add(cEntity)
                    End If
                    ' The position in the input replaces the count-based Ordine set in the
                    ' constructor, so employees A and B get 1 and 2.
                    cEntity.Ordine = o
                    o += 1
                Next
            End If

            If cEntities IsNot Nothing Then Return cEntities.ToArray()

            Return Nothing
        End Function

        ''' <summary>The rows of the employees of the document's company.</summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, cContext As adrman) As DocRelazioneDipendente()
            Dim gAzienda As Guid = cContext.GetDocumentAzienda(doc)
            ' Maps each of the company's link rows to its Entita, so an employee appears once per
            ' link row for that company.
            Return GetDefault(doc, cContext.relAziendaDipendente.Where(Function(r) r.GUIDP_Azienda = gAzienda).Select(Function(r) r.Entita).ToArray())
        End Function
#End Region

#Region "Costruttori"
        Public Sub New()

        End Sub

        Public Sub New(cDipendente As Dipendente)
            Me.new()

            ' A fresh key per row, so the row does not share the employee's key.
            Me.GUID = Guid.NewGuid()

            If cDipendente IsNot Nothing Then
                ' Name and duties are copied even when Nothing, unlike CF, which is copied only
                ' when it is set.
                Me.TipoMansione_DS = cDipendente.MansioniComplete
                Me.Dipendente_Nominativo = cDipendente.DSComplete
                If cDipendente.CF IsNot Nothing Then Me.Dipendente_CF = cDipendente.CF
            End If
        End Sub

        Public Sub New(cDipendente As Dipendente, cDocRelazione As DocRelazione)
            Me.new(cDipendente)

            If cDocRelazione IsNot Nothing Then
                Me.GUIDP_Doc = cDocRelazione.GUID
                Me.Doc = cDocRelazione

                ' Follows the rows already in the document's collection, so with none present the
                ' row gets 1.
                Me.Ordine = cDocRelazione.DocRelazioneDipendente.Count + 1
            End If
        End Sub
#End Region

#Region "Override ereditate da Framework.Data.Entities.EntityBase"
        Public Overrides Function GetIconIndex() As Integer
            Return 105
        End Function
#End Region
    End Class

End Namespace
