' Declares doArea over cemfuDataSet, passing "Area" and an optional area name, "Area" by default,
' to its base.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doArea
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Area")
        MyBase.New("Area", areaName)
    End Sub

End Class
