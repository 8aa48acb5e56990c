' Data object over cemfuDataSet whose constructor passes "CS" and an optional area name, "CS" by
' default.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doCS
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "CS")
        MyBase.New("CS", areaName)
    End Sub
End Class
