' Declares doTipoOperazione over cemfuDataSet; its constructor passes "TipoOperazione" and an area
' name defaulting to "TipoOperazione" to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doTipoOperazione
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "TipoOperazione")
        MyBase.New("TipoOperazione", areaName)
    End Sub
End Class
