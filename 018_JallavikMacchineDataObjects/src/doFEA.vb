' Declares doFEA over cemfuDataSet, passing "FEA" and an optional area name, "FEA" by default, to
' its base constructor.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doFEA
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "FEA")
        MyBase.New("FEA", areaName)
    End Sub

End Class
