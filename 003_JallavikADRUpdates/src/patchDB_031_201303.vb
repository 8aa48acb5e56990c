' Adds a column to dbo.Etichetta through the script UPD000031.SQL. The script runs only when the
' table's current schema has fewer than 7 columns, so running the patch again after success
' changes nothing. The result is the script's own result, True when the schema already qualifies,
' or False on any exception.
Imports Jallavik.Framework.AutoUpdater.Core

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

Imports Jallavik.Framework.Core.Log


Imports System.Data
Imports System.Data.SqlClient


<AutoFix(31, "Versione 2013.3 - Aggiunta colonna 'Description' nella tabella Etichetta", False, "ADRFUL")>
Public Class patchDB_031_201303
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.3 - Aggiunta colonna 'Description' nella tabella Etichetta"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & "ID:  31; AN: 1451" & Environment.NewLine & _
                "Localizzazione in inglese del database e dell'interfaccia" & Environment.NewLine & _
                "Aggiunta colonna 'Description' nella tabella Etichetta"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 31
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim boRes As Boolean = True

        Try
            Dim ds As New DataSet
            Dim iColumnsTot As Integer = 0

            ' FillSchema with SchemaType.Source reads only the column layout of the query, without
            ' loading rows. This makes the check cheap even on a full table.
            Using da As New SqlDataAdapter(" SELECT * FROM dbo.Etichetta ", Me.ConnectionString)
                da.FillSchema(ds, SchemaType.Source)
            End Using

            ' If no table schema comes back, the count stays 0 and the script runs.
            If ds.Tables.Count > 0 Then
                iColumnsTot = ds.Tables(0).Columns.Count
            End If

            ' For example, a table with 6 columns runs the script. A table with 7 or more columns
            ' is treated as already updated.
            If iColumnsTot < 7 Then
                boRes = Me.RunScript("UPD000031.SQL")
            Else
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Lo schema della tabella 'Etichetta' risulta essere aggiornato")
                boRes = True
            End If
        Catch ex As Exception
            ' Failures such as a connection error or an exception raised inside RunScript are
            ' logged and reported as False.
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

            boRes = False
        End Try

        Return boRes
    End Function

    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 7

                Case 2
                    Return 3

                Case Else
                    Return 0

            End Select
        End Get
    End Property

End Class
