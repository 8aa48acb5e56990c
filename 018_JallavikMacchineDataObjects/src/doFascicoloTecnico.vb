' Declares doFascicoloTecnico over cemfuDataSet; its constructor passes "FascicoloTecnico" and an
' optional area name defaulting to the same value to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doFascicoloTecnico
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "FascicoloTecnico")
        MyBase.New("FascicoloTecnico", areaName)
    End Sub


End Class
