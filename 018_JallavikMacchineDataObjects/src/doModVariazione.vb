' Declares doModVariazione over cemfuDataSet; its constructor passes "ModVariazione" and an area
' name defaulting to "ModVariazione" to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doModVariazione
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "ModVariazione")
        MyBase.New("ModVariazione", areaName)
    End Sub
End Class
