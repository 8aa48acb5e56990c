' Maps one ordered container line of a DocRelazione to the DocRelazioneOnuPerTipoContenitore table
' and builds default lines from container records. The company overload of GetDefault finds the
' document's company, selects that company's containers and passes them to the array overload. The
' array overload turns each container into a line through the two-argument constructor and numbers
' the lines from 1. That constructor copies container type, capacity, unit, approval flag,
' creation year and description, then links the line to the parent document.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities

Namespace Main

    <Table("DocRelazioneOnuPerTipoContenitore")>
    Public Class DocRelazioneOnuPerTipoContenitore
        Inherits EntityBase
        Implements IDocumentPageEntity(Of DocRelazione)

#Region "Metodi Statici"

        ''' <summary>
        ''' Returns Nothing, not an empty array, when cContenitori is Nothing or empty. doc must be
        ''' a DocRelazione at run time, because the DirectCast through Object throws
        ''' InvalidCastException otherwise.
        ''' </summary>
        Public Shared Function GetDefault(Of TEntityParent As {EntityBase, IDocumentEntity})(ByVal doc As TEntityParent, ByVal cContenitori As Contenitore()) As DocRelazioneOnuPerTipoContenitore()
            Dim ldoc As List(Of DocRelazioneOnuPerTipoContenitore) = Nothing
            Dim nOrdine As Integer

            If cContenitori IsNot Nothing Then
                If (cContenitori.Length > 0) Then
                    nOrdine = 1
                    For Each cCon As Contenitore In cContenitori
                        Dim d As New DocRelazioneOnuPerTipoContenitore(cCon, DirectCast(CObj(doc), DocRelazione))

                        If (ldoc Is Nothing) Then
                            ldoc = New List(Of DocRelazioneOnuPerTipoContenitore) From {
                                    d
                                }
                        Else
                            ldoc.Add(d)
                        End If

                        ' The number set here replaces the Ordine that the constructor derived
                        ' from the parent's collection count. Three containers therefore get 1, 2
                        ' and 3 in array order. Ordine is a Byte, so it holds values up to 255.
                        d.Ordine = nOrdine

                        nOrdine += 1
                    Next
                End If
            End If

            If (ldoc IsNot Nothing) Then
                Return ldoc.ToArray()
            End If

            Return Nothing
        End Function

        ''' <summary>The rows of the containers of the document's company.</summary>
        Public Shared Function GetDefault(Of TEntityParent As {EntityBase, IDocumentEntity})(ByVal doc As TEntityParent, ByVal cContext As adrman) As DocRelazioneOnuPerTipoContenitore()
            ' Only containers whose GUIDP_Azienda equals the company GUID returned by the context
            ' are used. A company with no containers makes the result Nothing.
            Dim gAzienda As Guid = cContext.GetDocumentAzienda(doc)
            Return GetDefault(doc, cContext.Contenitore.Where(Function(c) c.GUIDP_Azienda = gAzienda).ToArray())
        End Function

#End Region

#Region "New e Generatori"

        Public Sub New()

        End Sub

        Public Sub New(ByVal cContenitore As Contenitore)
            Me.New()
            ' Each line gets a fresh GUID, so lines built from the same container are still
            ' distinct records.
            Me.GUID = Guid.NewGuid()

            If (cContenitore IsNot Nothing) Then
                If (cContenitore.TipoContenitore IsNot Nothing) Then
                    Me.TipoContenitore_DS = cContenitore.TipoContenitore.DS
                End If

                If cContenitore.QtaMax.HasValue Then Me.Qta = cContenitore.QtaMax

                If (cContenitore.TipoUM IsNot Nothing) Then
                    Me.TipoUM_CI = cContenitore.TipoUM.CI
                End If

                ' A container without dtCreazione takes the current year; otherwise the year of
                ' its creation date is kept.
                Me.Contenitore_flagOmologato = cContenitore.flagOmologato
                If (cContenitore.dtCreazione.HasValue) Then
                    If cContenitore.dtCreazione.HasValue Then
                        Me.AnnoCreazione = cContenitore.dtCreazione.Value.Year
                    End If
                Else
                    Me.AnnoCreazione = Now.Year
                End If


                If (cContenitore.DS IsNot Nothing) Then
                    Me.Contenitore_DS = cContenitore.DS
                End If

            End If
        End Sub

        Public Sub New(ByVal cContenitore As Contenitore, ByVal cDocRelazione As DocRelazione)
            Me.New(cContenitore)

            If (cDocRelazione IsNot Nothing) Then
                Me.GUIDP_Doc = cDocRelazione.GUID
                Doc = cDocRelazione
                ' Ordine is one past the number of lines already in the parent's collection;
                ' GetDefault later overwrites it with its own sequence.
                Ordine = cDocRelazione.DocRelazioneOnuPerTipoContenitore.Count + 1
            End If
        End Sub

#End Region

#Region "Proprieta Dati"

        Public Property GUIDP_Doc As Guid Implements IDocumentPageEntity(Of DocRelazione).GUIDP_Doc

        <StringLength(100)>
        Public Property TipoContenitore_DS As String
        Public Property Qta As Decimal?
        <StringLength(5)>
        Public Property TipoUM_CI As String
        Public Property Contenitore_flagOmologato As Boolean
        Public Property AnnoCreazione As Integer?
        <StringLength(1024)>
        Public Property Contenitore_DS As String

        Public Property Ordine As Byte Implements IDocumentPageEntity(Of DocRelazione).Ordine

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
            Return 104
        End Function

#End Region

    End Class

End Namespace
