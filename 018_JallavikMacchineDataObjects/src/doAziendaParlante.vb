' Declares doAziendaParlante over cemfuDataSet; its constructor passes "AziendaParlante" and an
' area name defaulting to the same to its base.
Option Explicit On
Option Strict On

Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library.DataObjectCommand

Partial Public Class doAziendaParlante
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "AziendaParlante")
        MyBase.New("AziendaParlante", areaName)
    End Sub
End Class
