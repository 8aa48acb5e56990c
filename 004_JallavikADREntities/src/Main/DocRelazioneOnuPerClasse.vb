' Maps one ordered line of a DocRelazione to the DocRelazioneOnuPerClasse table. A line holds an
' ONU description with its class code, two transport type codes, a quantity with unit code, a free
' description and a CER description. It is linked to its parent through GUIDP_Doc and Doc and
' sorted among its siblings by Ordine.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities

Namespace Main

    <Table("DocRelazioneOnuPerClasse")>
    Public Class DocRelazioneOnuPerClasse
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazione)

#Region "New e Generatori"

        Public Sub New()

        End Sub

#End Region

#Region "Proprieta Dati"

        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc

        ''' <summary>
        ''' ONUDS and CERDS carry no StringLength attribute, so unlike the other text fields they
        ''' have no declared length limit.
        ''' </summary>
        Public Property ONUDS As String
        <StringLength(5)>
        Public Property Classe_CI As String

        <StringLength(3)>
        Public Property Trasporto_Tipo As String
        <StringLength(3)>
        Public Property TrasportoRiga_Tipo As String

        Public Property Qta As Decimal?
        <StringLength(5)>
        Public Property TipoUM_CI As String
        <StringLength(1024)>
        Public Property DS As String

        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine
        Public Property CERDS As String

#End Region

#Region "Proprieta Relazione"

        ''' <summary>
        ''' XmlIgnore keeps the parent document out of the line's XML serialization.
        ''' </summary>
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc

#End Region

#Region "Metodi Utente"

        Public Overrides Function GetIconIndex() As Integer
            Return 103
        End Function

#End Region

    End Class

End Namespace
