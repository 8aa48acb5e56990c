' Declares doVersione over cemfuDataSet, passing "Versione" and an optional area name, "Versione"
' by default, to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doVersione
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Versione")
        MyBase.New("Versione", areaName)
    End Sub
End Class
