' Shows a fraBLOB entity as a leaf tree node. Sync fills the label, extra data and last-change
' time from the entity, and Load fills them from a reader row; both return False without touching
' the node when the base class rejects the input. The group name comes from the entity's Tipo and
' CI, and the SYS flag decides which edit operations are offered.
Imports System.ComponentModel.DataAnnotations
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Icons
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per fraBLOB
''' </summary>
<BaseNodeInfo("fraBLOB", NodeFolder.FOLDER)>
Public Class NodeBLOB : Inherits BaseNode(Of fraBLOB)
    ''' <summary>
    ''' Raggruppamento (dipende dal Tipo e CodiceInterno)
    ''' </summary>
    Public Overrides ReadOnly Property GroupName As String
        Get
            ' Starts from the type name of relItemFraBLOB and adds ".Tipo.CI" when an entity is
            ' present; e.g. Tipo "A" and CI "B" give "relItemFraBLOB.A.B", and with no entity the
            ' result is just "relItemFraBLOB".
            Dim sb As New Text.StringBuilder(GetType(relItemFraBLOB).Name)

            If Current IsNot Nothing Then
                sb.Append(".")

                ' An empty Tipo becomes three spaces, so the middle segment is never empty, e.g.
                ' "relItemFraBLOB.   .B".
                If String.IsNullOrEmpty(Current.Tipo) Then
                    sb.Append("   ")
                Else
                    sb.Append(Current.Tipo)
                End If

                sb.Append(".")
                If Not String.IsNullOrEmpty(Current.CI) Then sb.Append(Current.CI)
            End If

            Return sb.ToString()
        End Get
    End Property

    Public Overrides ReadOnly Property SupportedEditOperations As enEditMenuState
        Get
            ' A missing entity or an unset SYS counts as False. SYS entities offer only delete and
            ' copy; all others get the full clipboard set.
            Dim sys = If(Current Is Nothing OrElse Not Current.SYS.HasValue, False, Current.SYS)
            Return If(sys.Value, enEditMenuState.DeleteEnabled Or enEditMenuState.CopyEnabled, enEditMenuState.ClipOperations)
        End Get
    End Property

    Public Overrides ReadOnly Property IsLeaf As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function Sync(entry As fraBLOB) As Boolean
        If MyBase.Sync(entry) Then
            ' The label starts as the trimmed CI and is replaced by the first related item whose
            ' DS is non-empty.
            Dim sText As String = entry.CI.Trim()
            Dim sData As String = If(String.IsNullOrEmpty(entry.DS), String.Empty, entry.DS)
            For Each rel In entry.relItemFraBLOB
                If Not String.IsNullOrEmpty(rel.DS) Then
                    sText = rel.DS
                    Exit For
                End If
            Next

            If sText <> Me.Text Then Me.Text = sText
            ' Long descriptions are cut to 255 characters plus "...", so a 300-character DS is
            ' shown as 258 characters.
            If sData.Length > 255 Then sData = sData.Substring(0, 255) & "..."

            Me.MoreData = sData
            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Overrides Function Load(rdr As DbDataReader) As Boolean
        If MyBase.Load(rdr) Then
            ' Here the label is the CI column as read, without the trimming or related-item
            ' descriptions that Sync applies.
            Dim sText As String = rdr("CI").ToString()

            If sText <> Me.Text Then Me.Text = sText
            Me.GUID = rdr("GUID")
            Me.MoreData = CStr(NotNull(rdr("DS"), String.Empty))
            Me.UltimaModifica = CDate(NotNull(rdr("dtModifica"), Nothing))
            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As fraBLOB)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.new(rdr)
    End Sub
End Class
End Namespace
