Imports System.Data.Common
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Icons
Imports Jallavik.Framework.App

Namespace Core.UI.Tree.Nodes
''' <summary>
''' Tree node per Classificazione
''' </summary>
<BaseNodeInfo("DocRicerca", "Doc.CLA")>
Public Class NodeDocRicerca : Inherits BaseNodeDoc(Of DocRicerca)

    Public Overrides ReadOnly Property GroupName As String
        Get
            Return "DocRicerca"
        End Get
    End Property

    Public Overrides ReadOnly Property IconIndex As Integer
        Get
            ' When the parent document has Tipo "CALVIVAN", this node uses the waste-classification
            ' icon; otherwise it uses the base icon. Keep this check in step with the two below.
            Return If(Me.Current Is Nothing OrElse Me.Current.Doc Is Nothing OrElse Me.Current.Doc.Tipo <> "CALVIVAN",
                      MyBase.IconIndex, eIconSet.Doc_ClassificazioneRifiuto)
        End Get
    End Property

    Public Overrides Property LocalisationIconKey As String
        Get
            ' For a CALVIVAN parent document the localisation icon key is empty, in line with the fixed
            ' icon chosen above.
            Return If(Me.Current Is Nothing OrElse Me.Current.Doc Is Nothing OrElse Me.Current.Doc.Tipo <> "CALVIVAN",
                      MyBase.LocalisationIconKey, String.Empty)
        End Get
        Protected Set(value As String)
            MyBase.LocalisationIconKey = value
        End Set
    End Property

    Public Overrides Function Sync(entry As DocRicerca) As Boolean
        If MyBase.Sync(entry) Then
            If Me.Current Is Nothing OrElse Me.Current.Doc Is Nothing OrElse Me.Current.Doc.Tipo <> "CALVIVAN" Then
                If LocalisationDS <> Me.Text Then Me.Text = LocalisationDS
            Else
                ' CALVIVAN parent documents always get the fixed waste-classification label, so Text is
                ' set without comparing.
                Me.Text = GetString("Classificazione rifiuto")
            End If

            ' Details read Me.Current rather than entry, so Current must be set once the base Sync
            ' succeeds.
            If Not String.IsNullOrEmpty(Me.Current.UltInformazioni) Then
                Me.MoreData = Me.Current.UltInformazioni
            ElseIf Not String.IsNullOrEmpty(Me.Current.StatoFisico) AndAlso Not String.IsNullOrEmpty(Me.Current.CaraPericolo) Then
                ' Latest information wins. Otherwise physical state and hazard are joined, e.g.
                ' "S; H", or one of them is shown alone.
                Me.MoreData = String.Format("{0}; {1}", Me.Current.StatoFisico, Me.Current.CaraPericolo)
            ElseIf Not String.IsNullOrEmpty(Me.Current.StatoFisico) Then
                Me.MoreData = Me.Current.StatoFisico
            ElseIf Not String.IsNullOrEmpty(Me.Current.CaraPericolo) Then
                Me.MoreData = Me.Current.CaraPericolo
            Else
                Me.MoreData = String.Empty
            End If

            Me.UltimaModifica = Nothing

            Return True
        End If

        Return False
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(cCurrentNEW As DocRicerca)
        MyBase.New(cCurrentNEW)
    End Sub

    Public Sub New(rdr As DbDataReader)
        MyBase.New(rdr)
    End Sub
End Class
End Namespace
