' Declares doVerificaFinale over cemfuDataSet; its constructor passes "VerificaFinale" and an area
' name defaulting to "VerificaFinale" to its base.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doVerificaFinale
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "VerificaFinale")
        MyBase.New("VerificaFinale", areaName)
    End Sub
End Class
