' Declares doRiferimentoFTVR over cemfuDataSet, passing "RiferimentoFTVR" and an optional area
' name defaulting to the same.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doRiferimentoFTVR
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "RiferimentoFTVR")
        MyBase.New("RiferimentoFTVR", areaName)
    End Sub
End Class
