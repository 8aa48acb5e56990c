' Builds and holds the provision rows of a DocRelazione document from a DataTable of type rows
' rather than from entities. Each row takes its Ordine, CI, Tipo and DS from one table row, and
' starts with every flag False and both dates and Note unset. GetDefault filters the table by the
' document's language with an Italian fallback, then builds one row per match through the DataRow
' constructor and attaches each to the document.
Imports C = Jallavik.Framework
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    <Table("DocRelazioneDisposizione")>
    Public Class DocRelazioneDisposizione
        Inherits C.Data.Entities.EntityBase                       ' eredita da classe base
        Implements IDocumentPageEntity(Of DocRelazione)           ' implementa interfaccia documenti

        Public Const TABLENAME_TYPE As String = "DocRelazioneDisposizioneTipo"

#Region "Proprietà ereditate da interfaccia per documenti"
        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc
#End Region

#Region "Proprietà tabella"
        <StringLength(10)>
        Public Property CI As String
        Public Property Tipo As String
        Public Property DS As String
        Public Property flagApplicabile As Boolean = False
        Public Property flagNonApplicabile As Boolean = False
        Public Property flagVerificato As Boolean = False
        Public Property flagNonVerificato As Boolean = False
        Public Property flagModifiche As Boolean = False
        Public Property dtFine As Date?
        Public Property dtScadenza As Date?
        Public Property Note As String
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine
#End Region

#Region "Reverse navigation"
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc
#End Region

#Region "Costruttori"
        Public Sub New()

        End Sub

        ''' <summary>
        ''' A Nothing row yields a row with no new GUID and all defaults. Each DBNull column is
        ''' skipped and leaves its property at its default.
        ''' </summary>
        Public Sub New(rowTipo As DataRow)
            Me.New()

            If rowTipo IsNot Nothing Then
                Me.GUID = Guid.NewGuid()

                ' Ordine is taken from the table and kept as is, since GetDefault does not
                ' renumber these rows as the other page rows are renumbered.
                If (Not rowTipo.IsNull("Ordine")) Then Me.Ordine = CByte(rowTipo("Ordine"))
                If (Not rowTipo.IsNull("CI")) Then Me.CI = CStr(rowTipo("CI"))
                If (Not rowTipo.IsNull("Tipo")) Then Me.Tipo = CStr(rowTipo("Tipo"))
                If (Not rowTipo.IsNull("DS")) Then Me.DS = CStr(rowTipo("DS"))
            End If
        End Sub
#End Region

#Region "GetDefault"
        ''' <summary>
        ''' One row per provision of the type table (TABLENAME_TYPE) in the document's language, or in
        ''' Italian when that language has none; Nothing when there is none.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, tableTipo As DataTable) As DocRelazioneDisposizione()
            If tableTipo Is Nothing Then Return Nothing

            ' The localisation string is placed into the filter expression, and the matches come
            ' back sorted by the table's Ordine column.
            Dim rows As DataRow() = tableTipo.Select($"Locale = '{doc.GetSupportedLocalisation()}'", "Ordine")
            If rows.Length = 0 Then rows = tableTipo.Select("Locale = 'IT'", "Ordine")
            If rows.Length = 0 Then Return Nothing

            ' Each row is linked by GUIDP_Doc to the document's key. If doc is not a DocRelazione,
            ' the cast through CObj throws InvalidCastException.
            Return rows.Select(Function(r) New DocRelazioneDisposizione(r) With {.GUIDP_Doc = doc.GUID, .Doc = DirectCast(CObj(doc), DocRelazione)}).ToArray()
        End Function
#End Region

#Region "Override ereditate da Framework.Data.Entities.EntityBase"
        Public Overrides Function GetIconIndex() As Integer
            Return 107
        End Function
#End Region
    End Class

End Namespace
