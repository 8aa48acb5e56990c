' Declares doRequisito over cemfuDataSet, passing "Requisito" and an optional area name,
' "Requisito" by default, to its base.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doRequisito
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Requisito")
        MyBase.New("Requisito", areaName)
    End Sub

End Class
