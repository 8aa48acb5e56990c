' Declares doNorma over cemfuDataSet, passing "Norma" and an optional area name, "Norma" by
' default, to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doNorma
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Norma")
        MyBase.New("Norma", areaName)
    End Sub


End Class
