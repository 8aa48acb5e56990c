' Shows a DocRelazioneIncidente entity as a node in the "DocRelazioneIncidente" group, registered
' for Doc type "RIX".
Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Relazione di Incidente
''' </summary>
<BaseNodeInfo("DocRelazioneIncidente", "Doc.RIX")>
Public Class NodeDocRelazioneIncidente : Inherits BaseNodeDoc(Of DocRelazioneIncidente)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "DocRelazioneIncidente"
        End Get
    End Property

    Public Overrides Function Sync(entry As DocRelazioneIncidente) As Boolean
        If MyBase.Sync(entry) Then
            ' Only the localised description becomes the label. No extra data is set, and the
            ' last-change time is reset to Nothing after a successful base Sync.
            If LocalisationDS <> Me.Text Then Me.Text = LocalisationDS
            Me.UltimaModifica = Nothing
            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As DocRelazioneIncidente)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.New(rdr)
    End Sub
End Class
End Namespace
