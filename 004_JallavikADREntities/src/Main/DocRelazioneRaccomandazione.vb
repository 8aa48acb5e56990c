' Maps one report recommendation to the DocRelazioneRaccomandazione table and ties it to its
' parent DocRelazione through IDocumentPageEntity, which exposes the parent key, the parent
' reference and the position.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities

Namespace Main

    ''' <summary>
    ''' One recommendation of a report. Tipo classifies it in at most three characters.
    ''' </summary>
    <Table("DocRelazioneRaccomandazione")>
    Public Class DocRelazioneRaccomandazione
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazione)

#Region "New e Generatori"

        Public Sub New()

        End Sub

#End Region

#Region "Proprieta Dati"

        ''' <summary>
        ''' Key of the parent report, which is the same document that Doc refers to.
        ''' </summary>
        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc

        ''' <summary>
        ''' Recommendation text, capped at 255 characters by the StringLength attribute.
        ''' </summary>
        <StringLength(255)>
        Public Property DS As String
        <StringLength(3)>
        Public Property Tipo As String

        ''' <summary>
        ''' Position within the parent document, from 0 to 255.
        ''' </summary>
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine

#End Region

#Region "Proprieta Relazione"

        ''' <summary>
        ''' XmlIgnore keeps the parent report out of the XML serialization of a recommendation.
        ''' </summary>
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc

#End Region

#Region "Metodi Utente"

        ''' <summary>
        ''' Returns the constant 111 for every recommendation, whatever its Tipo.
        ''' </summary>
        Public Overrides Function GetIconIndex() As Integer
            Return 111
        End Function

#End Region

    End Class

End Namespace
