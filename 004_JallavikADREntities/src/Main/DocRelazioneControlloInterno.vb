' Builds and holds the internal-check rows of a DocRelazione document. Each row is a snapshot of
' one ControlloInterno: its start date, process, outcome and measures are copied into columns of
' the row, which is linked to the document by GUIDP_Doc and Doc. The context overload of
' GetDefault picks the checks whose company matches the document's and passes them to the array
' overload. That overload builds one row per check through the two-argument constructor and then
' numbers the rows. The constructors chain: the document constructor first runs the check
' constructor, which assigns a fresh GUID and copies the fields, and then attaches the document.
Imports C = Jallavik.Framework
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Main

    <Table("DocRelazioneControlloInterno")>
    Public Class DocRelazioneControlloInterno
        Inherits C.Data.Entities.EntityBase                       ' eredita da classe base
        Implements IDocumentPageEntity(Of DocRelazione)           ' implementa interfaccia documenti

#Region "Proprietà ereditate da interfaccia per documenti"
        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc
#End Region

#Region "Proprietà tabella"
        Public Property ControlloInterno_dtInizio As Date?
        <StringLength(255)>
        Public Property ControlloInterno_Processo As String
        <StringLength(255)>
        Public Property ControlloInterno_Esito As String
        <StringLength(255)>
        Public Property ControlloInterno_Misure As String
        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine
#End Region

#Region "Reverse navigation"
        <Xml.Serialization.XmlIgnore>
        Public Overridable Property Doc As DocRelazione Implements IDocumentPageEntity(Of DocRelazione).Doc
#End Region

#Region "GetDefault"
        ''' <summary>
        ''' Returns Nothing rather than an empty array when the input is Nothing or empty, and the
        ''' list is created only with the first row. doc is boxed with CObj before DirectCast
        ''' because a generic parameter cannot be cast straight to DocRelazione, so a doc of another
        ''' type throws InvalidCastException.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, cControlli() As ControlloInterno) As DocRelazioneControlloInterno()
            Dim cEntities As List(Of DocRelazioneControlloInterno) = Nothing

            If cControlli IsNot Nothing AndAlso cControlli.Count > 0 Then
                Dim o As Integer = 1
                For Each cControllo In cControlli
                    Dim cEntity As New DocRelazioneControlloInterno(cControllo, DirectCast(CObj(doc), DocRelazione))
                    If cEntities Is Nothing Then
                        cEntities = New List(Of DocRelazioneControlloInterno) From {cEntity}
                    Else
                        cEntities.Add(cEntity)
                    End If
                    ' Overwrites the Ordine the constructor took from the document's current
                    ' count. Three checks therefore get 1, 2 and 3 in input order, whatever the
                    ' document already holds.
                    cEntity.Ordine = o
                    o += 1
                Next
            End If

            If cEntities IsNot Nothing Then Return cEntities.ToArray()

            Return Nothing
        End Function

        ''' <summary>The rows of the internal checks of the document's company.</summary>
        Public Shared Function GetDefault(Of TEntityParent As {C.Data.Entities.EntityBase, IDocumentEntity})(doc As TEntityParent, cContext As adrman) As DocRelazioneControlloInterno()
            ' Compares each check's GUIDP_Azienda with the document's company key, so a company
            ' with no checks yields an empty array and therefore Nothing from the overload.
            Dim gAzienda As Guid = cContext.GetDocumentAzienda(doc)
            Return GetDefault(doc, cContext.ControlloInterno.Where(Function(c) c.GUIDP_Azienda = gAzienda).ToArray())
        End Function
#End Region

#Region "Costruttori"
        Public Sub New()

        End Sub

        Public Sub New(cControllo As ControlloInterno)
            Me.new()

            ' Each row gets a new key of its own, separate from the ControlloInterno it copies.
            Me.GUID = Guid.NewGuid()

            ' A Nothing check leaves every copied column at its default, and so does a Nothing
            ' source field.
            If cControllo IsNot Nothing Then
                If cControllo.dtInizio IsNot Nothing Then Me.ControlloInterno_dtInizio = cControllo.dtInizio
                If cControllo.Processo IsNot Nothing Then Me.ControlloInterno_Processo = cControllo.Processo
                If cControllo.Esito IsNot Nothing Then Me.ControlloInterno_Esito = cControllo.Esito
                If cControllo.Misure IsNot Nothing Then Me.ControlloInterno_Misure = cControllo.Misure
            End If
        End Sub

        Public Sub New(cControllo As ControlloInterno, cDocRelazione As DocRelazione)
            Me.new(cControllo)

            If cDocRelazione IsNot Nothing Then
                Me.GUIDP_Doc = cDocRelazione.GUID
                Me.Doc = cDocRelazione

                ' Places the row after those already in the document's collection, so with two
                ' present it gets 3. The constructor does not add the row to that collection
                ' itself.
                Me.Ordine = cDocRelazione.DocRelazioneControlloInterno.Count + 1
            End If
        End Sub
#End Region

#Region "Override ereditate da Framework.Data.Entities.EntityBase"
        Public Overrides Function GetIconIndex() As Integer
            Return 108
        End Function
#End Region
    End Class

End Namespace
