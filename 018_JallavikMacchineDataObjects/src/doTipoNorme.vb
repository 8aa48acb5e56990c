' Declares doTipoNorme over cemfuDataSet; its constructor passes "TipiNorme", not "TipoNorme",
' plus an area name defaulting to "TipiNorme".
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doTipoNorme
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "TipiNorme")
        MyBase.New("TipiNorme", areaName)
    End Sub
End Class
