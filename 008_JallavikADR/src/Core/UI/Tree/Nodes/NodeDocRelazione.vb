' Shows a DocRelazione entity as a node in the "DocRelazione" group. The three attributes register
' the same class for Doc types "RAI", "RAA" and "RAX".
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Relazione
''' </summary>
<BaseNodeInfo("DocRelazione", "Doc.RAI")>
<BaseNodeInfo("DocRelazione", "Doc.RAA")>
<BaseNodeInfo("DocRelazione", "Doc.RAX")>
Public Class NodeDocRelazione : Inherits BaseNodeDoc(Of DocRelazione)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "DocRelazione"
        End Get
    End Property

    Public Overrides Function Sync(entry As DocRelazione) As Boolean
        If MyBase.Sync(entry) Then
            ' The label is the localised description whatever the document holds, and the
            ' last-change time is cleared after a successful base Sync.
            If LocalisationDS <> Me.Text Then Me.Text = LocalisationDS
            Me.UltimaModifica = Nothing
            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As DocRelazione)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.New(rdr)
    End Sub
End Class
End Namespace
