' Brings dbo.CALVIVAN up to date through the script UPD000033.SQL, guarded by a column count so
' that later runs leave the table alone. The check reads only the table's schema, never its rows.
' Any exception, including one from the script runner, is logged as critical and ends in False.
Imports Jallavik.Framework.AutoUpdater.Core

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log


Imports System.Data
Imports System.Data.SqlClient


<AutoFix(33, "Versione 2013.3 - Aggiunte colonne 'Class', 'SubClass', 'Waste' nella tabella CALVIVAN", False, "ADRFUL")>
Public Class patchDB_033_201303
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 2013.3 - Aggiunte colonne 'Class', 'SubClass', 'Waste' nella tabella CALVIVAN"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine & "ID:  33; AN: 1451" & Environment.NewLine & "Localizzazione in inglese del database e dell'interfaccia" & Environment.NewLine & "Aggiunte colonne 'Class', 'SubClass', 'Waste' nella tabella CALVIVAN"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 33
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "ADRFUL"
        End Get
    End Property

    ''' <summary>
    ''' Runs UPD000033.SQL only when dbo.CALVIVAN has fewer than 39 columns (31 + 8). Otherwise it logs
    ''' that the schema is current and succeeds.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim boRes As Boolean = True

        Try
            Dim ds As New DataSet
            Dim iColumnsTot As Integer = 0

            Using da As New Global.System.Data.SqlClient.SqlDataAdapter(" SELECT * FROM dbo.CALVIVAN ", Me.ConnectionString)
                ' FillSchema with SchemaType.Source reads only the column layout and loads no
                ' rows.
                da.FillSchema(ds, SchemaType.Source)
            End Using

            ' If no table schema comes back, the count stays 0 and the script runs.
            If ds.Tables.Count > 0 Then
                iColumnsTot = ds.Tables(0).Columns.Count
            End If

            ' For example, a table still at 31 columns gives 31 < 39, so the script runs. A table
            ' at 39 or more columns runs nothing and returns True.
            If iColumnsTot < (31 + 8) Then
                boRes = Me.RunScript("UPD000033.SQL")
            Else
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Lo schema della tabella 'CALVIVAN' risulta essere aggiornato")
                boRes = True
            End If
        Catch ex As Exception
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

            boRes = False
        End Try

        Return boRes
    End Function

    ''' <summary>
    ''' Index 1 returns 7, index 2 returns 3, and any other index returns 0.
    ''' </summary>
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
