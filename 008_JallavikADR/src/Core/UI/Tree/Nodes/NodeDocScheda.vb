' Shows a DocScheda entity as a node in the "DocScheda" group, registered for Doc types "CALVIVAN"
' and "ONU". The label joins a code with its description, and the extra data is the technical
' name. Sync reads these from the entity and Load reads them from a reader row; both build the
' label with the same join rule.
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Scheda rifiuto
''' </summary>
<BaseNodeInfo("DocScheda", "Doc.CALVIVAN")>
<BaseNodeInfo("DocScheda", "Doc.ONU")>
Public Class NodeDocScheda : Inherits BaseNodeDoc(Of DocScheda)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "DocScheda"
        End Get
    End Property

    Public Overrides Function Sync(entry As DocScheda) As Boolean
        If MyBase.Sync(entry) Then
            ' The three locals start empty, so an entity with neither CALVIVAN nor ONU gets an
            ' empty label.
            Dim cod As String = String.Empty
            Dim sDS As String = String.Empty
            Dim sText As String = String.Empty

            ' CALVIVAN takes precedence over ONU, and the description comes only from the same source
            ' as the code.
            If Not String.IsNullOrEmpty(entry.CALVIVAN) Then
                cod = entry.CALVIVAN
                If Not String.IsNullOrEmpty(entry.CERDS) Then
                    sDS = entry.CERDS
                End If
            ElseIf Not String.IsNullOrEmpty(entry.ONU) Then
                cod = entry.ONU
                If Not String.IsNullOrEmpty(entry.ONUDS) Then
                    sDS = entry.ONUDS
                End If
            End If

            ' E.g. code "1234" with description "ABC" gives "1234 - ABC". With only one of them
            ' the label is that value alone, and with neither it is empty.
            If Not String.IsNullOrEmpty(cod) AndAlso Not String.IsNullOrEmpty(sDS) Then
                sText = String.Format("{0} - {1}", cod, sDS)
            Else
                sText = cod & sDS
            End If

            If sText <> Me.Text Then Me.Text = sText
            ' A missing NomeTecnico sets empty extra data, replacing any previous value.
            Me.MoreData = If(String.IsNullOrEmpty(entry.NomeTecnico), String.Empty, entry.NomeTecnico)
            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Overrides Function Load(rdr As DbDataReader) As Boolean
        If MyBase.Load(rdr) Then
            ' Load follows the same rule as Sync but reads ONU only when CALVIVAN is empty. Keep the
            ' two in step.
            Dim cod As String = NotNull(rdr("CALVIVAN"), String.Empty)
            Dim sDS As String = String.Empty
            Dim sText As String = String.Empty

            ' Unlike Sync, an empty CERDS leaves the label as the bare CALVIVAN code.
            If Not String.IsNullOrEmpty(cod) Then
                sDS = NotNull(rdr("CERDS"), String.Empty)
            Else
                cod = NotNull(rdr("ONU"), String.Empty)
                If Not String.IsNullOrEmpty(cod) Then sDS = NotNull(rdr("ONUDS"), String.Empty)
            End If

            ' Same join rule as in Sync.
            If Not String.IsNullOrEmpty(cod) AndAlso Not String.IsNullOrEmpty(sDS) Then
                sText = String.Format("{0} - {1}", cod, sDS)
            Else
                sText = cod & sDS
            End If

            If sText <> Me.Text Then Me.Text = sText
            ' Unlike Sync, Load also sets the GUID and reads the last-change time from dtModifica.
            Me.GUID = rdr("GUID")
            Me.MoreData = NotNull(rdr("NomeTecnico"), String.Empty)
            Me.UltimaModifica = NotNull(rdr("dtModifica"), Nothing)
            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As DocScheda)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.New(rdr)
    End Sub
End Class
End Namespace
