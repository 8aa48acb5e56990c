Option Explicit On
Option Strict On
Imports Jallavik.DataObjects.Library
Imports Jallavik.Macchine.Datasets

Partial Public Class doFascicoloTecnico
    Inherits DataObjectLegacy(Of cemfuDataSet)

End Class
