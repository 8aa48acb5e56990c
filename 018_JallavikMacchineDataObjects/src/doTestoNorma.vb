' Declares doTestoNorma over cemfuDataSet, passing "TestoNorma" and an optional area name
' defaulting to "TestoNorma".
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doTestoNorma
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "TestoNorma")
        MyBase.New("TestoNorma", areaName)
    End Sub
End Class
