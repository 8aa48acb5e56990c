' Runs the SQL script UPD000026.SQL for product CEMR02 through the base class RunScript and
' reports a single progress step. The outcome depends only on that one call.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core


<AutoFixAttribute(26, "Versione 4.4.8 - Nuovi indici database per miglioramento prestazioni", False, "CEMR02", True)>
Public Class patchDB_026_448
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.4.8 - Nuovi indici database per miglioramento prestazioni"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                   "ID: " & ID & "; AN: 1298" & Environment.NewLine &
                   "Aggiunti nuovi indici per migliorare le prestazioni su query composte in presenza di molti record"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 26
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 4
                Case Else
                    Return 8
            End Select
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim blnFatto As Boolean = False
        Dim intLavorazioni As Integer = 0

        Try
            ItemCount = 1
            ItemCurrent = 0
            blnFatto = MyBase.RunScript("UPD000026.SQL")
            If blnFatto Then intLavorazioni += 1
            ' ItemCurrent reaches 1 whenever RunScript returns without throwing, whatever result
            ' it gave.
            ItemCurrent = 1
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        Finally
            ' This is a comparison, not a chained assignment. blnFatto is True only when RunScript
            ' returned True; after an exception intLavorazioni is still 0, so the result is False.
            blnFatto = intLavorazioni = 1
        End Try

        Return blnFatto
    End Function

End Class
