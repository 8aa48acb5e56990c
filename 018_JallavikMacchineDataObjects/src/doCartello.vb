' Declares doCartello over cemfuDataSet, passing "Cartello" and an optional area name, "Cartello"
' by default, to its base.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doCartello
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Cartello")
        MyBase.New("Cartello", areaName)
    End Sub
End Class
