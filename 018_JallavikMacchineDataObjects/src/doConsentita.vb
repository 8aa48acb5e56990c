' Declares doConsentita over cemfuDataSet; its constructor passes "Consentita" and an area name
' defaulting to "Consentita" to its base.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library.DataObjectCommand
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doConsentita
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New(Optional areaName As String = "Consentita")
        MyBase.New("Consentita", areaName)
    End Sub

End Class
