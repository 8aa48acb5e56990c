' Declares doPericolo over cemfuDataSet, passing "Pericolo" and an optional area name defaulting
' to "Pericolo".
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doPericolo
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Pericolo")
        MyBase.New("Pericolo", areaName)
    End Sub
End Class
