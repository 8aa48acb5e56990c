' Maps one row of the DocRevisione table and picks the language its report is printed in. The
' row's own Localizzazione takes priority over the application's language. An empty result falls
' back to IT, and any code other than IT or EN becomes EN.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.Xml.Serialization
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    ''' <summary>
    ''' One revision line of a document (date, code, description, signature), tied to its parent
    ''' document through GUIDP_Doc. The document windows number the lines through Ordine and the
    ''' reports list them per language.
    ''' </summary>
    <Table("DocRevisione")>
    Public Class DocRevisione : Inherits EntityBase : Implements IDocumentEntity

        Public Overrides Property [GUID] As Guid Implements IDocumentEntity.GUID
            Get
                ' The override only forwards to the base so the interface's GUID can be
                ' implemented.
                Return MyBase.GUID
            End Get
            Set(value As Guid)
                MyBase.GUID = value
            End Set
        End Property

        Public Property [GUIDP_Doc] As Guid Implements IDocumentEntity.GUIDP_Doc
        Public Property [dtRevisione] As Date?
        Public Property [CI] As String
        Public Property [DS] As String
        Public Property [Firma] As String
        Public Property [Ordine] As Byte?
        <StringLength(2)>
        Public Property [Localizzazione] As String Implements IDocumentEntity.Localizzazione

        Public Function GetSupportedLocalisation() As String Implements IDocumentEntity.GetSupportedLocalisation
            ' A Nothing application language becomes empty here.
            Dim loc = If(App.BaseApp.Localisation, String.Empty).ToUpperInvariant()

            ' Only Nothing keeps the application's language. An empty Localizzazione replaces it
            ' with empty, which the next check turns into IT.
            If Localizzazione IsNot Nothing Then
                loc = Localizzazione.ToUpperInvariant()
            End If

            If String.IsNullOrEmpty(loc) Then
                loc = "IT"
            End If

            ' For example, "de" upper-cases to "DE" and returns "EN", while a row with Nothing
            ' under an application set to "it" returns "IT".
            If loc <> "IT" AndAlso loc <> "EN" Then loc = "EN"

            Return loc
        End Function

#Region "References"

        <XmlIgnore>
        Public Overridable Property Doc As Doc Implements IDocumentEntity.Doc

#End Region

    End Class

End Namespace
