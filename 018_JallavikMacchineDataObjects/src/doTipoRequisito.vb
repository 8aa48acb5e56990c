' Declares doTipoRequisito over the fully qualified cemfuDataSet; its constructor passes
' "TipiRequisito" and an optional area name defaulting to "TipiRequisito".
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library

Partial Public Class doTipoRequisito
    Inherits Jallavik.DataObjects.Library.DataObjectLegacy(Of Jallavik.Macchine.Datasets.cemfuDataSet)

    Sub New(Optional areaName As String = "TipiRequisito")
        MyBase.New("TipiRequisito", areaName)
    End Sub
End Class
