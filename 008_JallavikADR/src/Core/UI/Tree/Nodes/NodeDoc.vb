' Shows a generic Doc entity as a tree node, labelled with its CI and, when present, its revision.
' The group name includes the upper-cased Tipo, which matches the "Doc.xxx" strings carried by the
' BaseNodeInfo attributes on the specialised Doc nodes. Sync fills the node from the entity and
' Load fills it from a reader row.
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Icons
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per dichiarazioni, modulistica, schede rifiuti, ecc..
''' </summary>
<BaseNodeInfo("Doc", NodeFolder.FOLDER)>
Public Class NodeDoc : Inherits BaseNode(Of Doc)

    Public Overrides ReadOnly Property GroupName As String
        Get
            ' E.g. Tipo "ese" gives "Doc.ESE"; upper-casing puts lower-case types in the same
            ' group.
            Return If(Me.Current Is Nothing, "Doc", "Doc." & Me.Current.Tipo.ToUpperInvariant())
        End Get
    End Property

    Public Overrides ReadOnly Property IconIndex As Integer
        Get
            Return If(Me.Current Is Nothing, eIconSet.Doc_Empty, Me.Current.GetIconIndex)
        End Get
    End Property

    Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
        Get
            ' Docs allow deleting and revision edits only, with no clipboard operations.
            Return enEditMenuState.DeleteEnabled Or enEditMenuState.EditDocRev
        End Get
    End Property

    Public Overrides Function Sync(entry As Doc) As Boolean
        If MyBase.Sync(entry) Then
            Dim sText As String = entry.CI

            ' E.g. CI "D1" with Revisione "2" shows "D1 (rev. 2)"; an empty revision leaves the
            ' bare CI.
            If Not String.IsNullOrEmpty(entry.Revisione) Then sText = String.Format("{0} (rev. {1})", sText, entry.Revisione)
            If sText <> Me.Text Then Me.Text = sText
            Me.MoreData = If(String.IsNullOrEmpty(entry.DS), String.Empty, entry.DS)
            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Overrides Function Load(rdr As DbDataReader) As Boolean
        If MyBase.Load(rdr) Then
            Dim sText As String = rdr("CI").ToString()

            If sText <> Me.Text Then Me.Text = sText
            Me.GUID = rdr("GUID")
            ' Load shows the CI alone, without the revision suffix that Sync adds.
            Me.MoreData = NotNull(rdr("DS"), String.Empty)
            Me.UltimaModifica = NotNull(rdr("dtModifica"), Nothing)
            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As Doc)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.New(rdr)
    End Sub
End Class
End Namespace
