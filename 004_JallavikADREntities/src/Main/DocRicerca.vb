' Maps a search document to the DocRicerca table, holding CER and ONU identifiers, physical state,
' hazard characteristics and further information. It also resolves which of the two supported
' languages the record is presented in. The record takes part in the generic document model
' through IDocumentEntity, via GUID, GUIDP_Doc, Doc and Localizzazione.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities

Namespace Main

    ''' <summary>
    ''' Search record holding CALVIVAN/ONU identifiers and hazard data, with its own language choice.
    ''' </summary>
    <Table("DocRicerca")>
    Public Class DocRicerca
        Inherits EntityBase
        Implements IDocumentEntity

#Region "New e Generatori"

        Public Sub New()

        End Sub

#End Region

#Region "Proprieta Dati"

        ''' <summary>
        ''' The override only forwards to the base GUID so that the property can implement
        ''' IDocumentEntity.GUID.
        ''' </summary>
        Public Overrides Property GUID As Guid Implements IDocumentEntity.GUID
            Get
                Return MyBase.GUID
            End Get
            Set(value As Guid)
                MyBase.GUID = value
            End Set
        End Property
        Public Property GUIDP_Doc As Guid Implements IDocumentEntity.GUIDP_Doc

        Public Property IDCER As Integer?
        Public Property IDONU As Integer?
        <StringLength(255)>
        Public Property StatoFisico As String
        <StringLength(5)>
        Public Property CaraPericolo As String
        <StringLength(60)>
        Public Property CaraPericoloSec As String
        Public Property UltInformazioni As String
        <StringLength(2)>
        Public Property Localizzazione As String Implements IDocumentEntity.Localizzazione

#End Region

#Region "Proprieta Relazione"

        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As Doc Implements IDocumentEntity.Doc

#End Region

#Region "Metodi Utente"

        ''' <summary>
        ''' The record's own Localizzazione wins over the application setting whenever it is not
        ''' Nothing, and the result is upper-cased and reduced to IT or EN. For example, "de" gives
        ''' "EN" and two Nothing values give "IT". A Localizzazione of String.Empty gives "IT" even
        ''' when the application setting is "EN".
        ''' </summary>
        Public Function GetSupportedLocalisation() As String Implements IDocumentEntity.GetSupportedLocalisation
            Dim language As String = If(BaseApp.Localisation, String.Empty).ToUpperInvariant()

            If Me.Localizzazione IsNot Nothing Then
                language = Me.Localizzazione.ToUpperInvariant()
            End If

            'Controllo ulteriore
            If String.IsNullOrEmpty(language) Then
                language = "IT"
            Else
                If language <> "IT" AndAlso language <> "EN" Then
                    language = "EN"
                End If
            End If

            Return language
        End Function

#End Region

    End Class

End Namespace
