' Declares doComune over cemfuDataSet, passing "Comune" and an optional area name, "Comune" by
' default, to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doComune
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Comune")
        MyBase.New("Comune", areaName)
    End Sub
End Class
