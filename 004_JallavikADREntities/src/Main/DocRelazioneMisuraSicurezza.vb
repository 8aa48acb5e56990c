' Maps one ordered safety-measure entry of a DocRelazione to the DocRelazioneMisuraSicurezza
' table. Each entry is a description of up to 255 characters with optional start, end and check
' dates. It is linked to its parent through GUIDP_Doc and the Doc navigation property.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities

Namespace Main

    <Table("DocRelazioneMisuraSicurezza")>
    Public Class DocRelazioneMisuraSicurezza
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazione)

#Region "New e Generatori"

        Public Sub New()

        End Sub

#End Region

#Region "Proprieta Dati"

        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc

        <StringLength(255)>
        Public Property MisuraSicurezza_DS As String
        ''' <summary>
        ''' All three dates are nullable, so an entry can be saved before any of them is known.
        ''' </summary>
        Public Property MisuraSicurezza_dtInizio As Date?
        Public Property MisuraSicurezza_dtFine As Date?
        Public Property MisuraSicurezza_dtControllo As Date?

        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine

#End Region

#Region "Proprieta Relazione"

        ''' <summary>
        ''' XmlIgnore keeps the parent document out of the entry's XML serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc

#End Region

#Region "Metodi Utente"

        Public Overrides Function GetIconIndex() As Integer
            Return 110
        End Function

#End Region

    End Class

End Namespace
