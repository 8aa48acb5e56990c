' Gives doStampaPortafoglio a parameterless constructor that passes no names to its base
' constructor.
Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doStampaPortafoglio
    Inherits DataObjectLegacy(Of cemfuDataSet)

    Sub New()

    End Sub
End Class
