' Shows a DocProcedura entity as a node in the "DocProcedura" group, registered for Doc type
' "PRX". Both Sync and Load label it with Titolo, and fall back to the localised description when
' the title is empty.
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Procedura
''' </summary>
<BaseNodeInfo("DocProcedura", "Doc.PRX")>
Public Class NodeDocProcedura : Inherits BaseNodeDoc(Of DocProcedura)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "DocProcedura"
        End Get
    End Property

    Public Overrides Function Sync(entry As DocProcedura) As Boolean
        If MyBase.Sync(entry) Then
            Dim sTextCmp As String = entry.MansioniComplete

            If String.IsNullOrEmpty(entry.Titolo) Then
                If LocalisationDS <> Me.Text Then Me.Text = LocalisationDS
            Else
                If entry.Titolo <> Me.Text Then Me.Text = entry.Titolo
            End If

            ' Extra data prefers the composed mansioni text, then the normative references. When
            ' both are empty, MoreData keeps whatever value it already had.
            If Not String.IsNullOrEmpty(sTextCmp) Then
                Me.MoreData = sTextCmp
            ElseIf Not String.IsNullOrEmpty(entry.RiferimentiNormativi) Then
                Me.MoreData = entry.RiferimentiNormativi
            End If

            ' Sync clears the last-change time; Load reads it from dtModifica.
            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Overrides Function Load(rdr As DbDataReader) As Boolean
        If MyBase.Load(rdr) Then
            ' A DBNull title becomes an empty string through ToString, which triggers the same
            ' fallback as in Sync.
            Dim sText As String = rdr("Titolo").ToString()

            If String.IsNullOrEmpty(sText) Then
                If LocalisationDS <> Me.Text Then Me.Text = LocalisationDS
            Else
                If sText <> Me.Text Then Me.Text = sText
            End If

            Me.UltimaModifica = NotNull(rdr("dtModifica"), Nothing)
            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As DocProcedura)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.New(rdr)
    End Sub
End Class
End Namespace
