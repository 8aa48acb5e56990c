' The classification panel of the first page of ADR's classification wizard frmCALVIVANClass, which reaches it by
' its full name Jallavik.ADR.Core.UI.ucClassBase.
' It classifies on the grids of the advanced panel (ucClassAva: waste code, then substance) and reports each step
' reached: eAggiornaRiepilogo after a waste code, a physical state or a hazard property (what is chosen so far) and
' after a substance (the classification is complete). eRequestAva asks the wizard for the advanced panel.
Imports Jallavik.ADR.Core.UI.Enums

Namespace Core.UI

    Public Class ucClassBase
        Inherits ucClassAva

        Public Event eAggiornaRiepilogo(ByVal byPasso As enStepType)
        Public Event eRequestAva()

        Protected Overrides Sub OnCALVIVANSelectionDetails(ByVal dicValues As Dictionary(Of enCALVIVANColIndex, Object))
            MyBase.OnCALVIVANSelectionDetails(dicValues)
            ' The step reached: the physical state, then the main hazard property, come after the waste code
            If String.IsNullOrEmpty(StatoFisico) Then
                RaiseEvent eAggiornaRiepilogo(enStepType.P2BisognaScegliereStatoFisico)
            ElseIf String.IsNullOrEmpty(CaraPericolo) Then
                RaiseEvent eAggiornaRiepilogo(enStepType.P3BisognaScegliereCP)
            Else
                RaiseEvent eAggiornaRiepilogo(enStepType.P4BisognaScegliereClasse)
            End If
        End Sub

        Protected Overrides Sub OnONUSelectionDetails(ByVal dicValues As Dictionary(Of enONUColIndex, Object))
            MyBase.OnONUSelectionDetails(dicValues)
            RaiseEvent eAggiornaRiepilogo(enStepType.P6ClassificazioneFinita)
        End Sub

    End Class

End Namespace
