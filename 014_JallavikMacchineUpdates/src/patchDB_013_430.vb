' Adds a localization column to four tables, Norma, FascicoloTecnico, norPericolo and norCartello,
' processed in that order. For each table it reads only the schema and compares the column count
' with a per-table threshold to decide whether the table's SQL script must run. After a script it
' sets Localizzazione to 'IT' wherever the value is null and logs the count. ItemCount and
' ItemCurrent report progress from 0 to 4. The result comes only from the iOK counter in the
' Finally block, so a single failed or interrupted table makes the whole patch report False.
Imports System.Data.SqlClient
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core

<AutoFix(13, "Versione 4.3.0 - Nuovo campo per la gestione della localizzazione norme/documenti/pericoli/cartelli", False, "CEMR02", True)>
Public Class patchDB_013_430
    Inherits absPatchSQL

#Region "Public "

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property CI As String = "Versione 4.3.0 - Nuovo campo per la gestione della localizzazione norme/documenti/pericoli/cartelli"
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                "ID: 13; AN: 598" & Environment.NewLine &
                "Aggiunta colonna 'Locale' nelle tabelle Norma, FascicoloTecnico, norPericolo, norCartello"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer = 13
    Public Overrides ReadOnly Property Prodotto As String = "CEMR02"

    ''' <summary>
    ''' Indices 1 and 2 give 4 and 3, and any other index gives 0, so the version reads 4.3.0.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 3
                Case Else
                    Return 0
            End Select
        End Get
    End Property

#End Region

#Region "Private "

    Public Overrides Function RunFix() As Boolean

        Dim bFix As Boolean = False
        ' Counts tables that were already updated or whose script returned True. Only this counter
        ' decides the final result, not bFix.
        Dim iOK As Integer = 0

        Try

            ' A new DataSet for each table keeps Tables(0) describing only the table just queried.
            Dim localDTS As New DataSet

            Dim localCol As Integer = 0
            Dim localRows As Integer = 0

            ' NORMA
            ItemCount = 4
            ItemCurrent = 0

            Using localDA As New SqlDataAdapter(" SELECT * FROM dbo.Norma ", ConnectionString)
                ' FillSchema reads the column layout without fetching any rows.
                localDA.FillSchema(localDTS, SchemaType.Source)
            End Using

            If (localDTS.Tables.Count > 0) Then

                localCol = localDTS.Tables(0).Columns.Count

            End If

            ' A Norma table with 9 or fewer columns is taken to lack the new column, so 9 columns
            ' runs the script and 10 or more skips it.
            If (localCol < 10) Then

                bFix = RunScript("UPD000013a.SQL")
                ' The UPDATE runs whether or not the script returned True, and its return value is
                ' logged as the count of rows set to 'IT'.
                localRows = RunCommand("UPDATE Norma SET Localizzazione = 'IT' WHERE Localizzazione is null")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} norme impostate come 'IT'", CStr(localRows))

                ' A script that returns False leaves iOK short, but the later tables are still
                ' processed.
                If bFix Then

                    iOK += 1

                End If

            Else

                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La tabella 'Norma' risulta gia' essere aggiornata")
                ' A table that already has the column counts as success, so a rerun on an updated
                ' database can still report True.
                iOK += 1

            End If

            ' FASCICOLO TECNICO
            ItemCurrent = 1

            localCol = 0
            localDTS = New DataSet

            Using localDA As New SqlDataAdapter(" SELECT * FROM dbo.FascicoloTecnico ", ConnectionString)
                localDA.FillSchema(localDTS, SchemaType.Source)
            End Using

            If (localDTS.Tables.Count > 0) Then

                localCol = localDTS.Tables(0).Columns.Count

            End If

            ' The threshold for FascicoloTecnico is 11 columns: 10 or fewer runs the script.
            If (localCol < 11) Then

                bFix = RunScript("UPD000013b.SQL")
                localRows = RunCommand("UPDATE FascicoloTecnico SET Localizzazione = 'IT' where Localizzazione is null")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} documenti impostati come 'IT'", CStr(localRows))
                If bFix Then

                    iOK += 1

                End If

            Else

                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La tabella 'FascicoloTecnico' risulta gia' essere aggiornata")
                iOK += 1

            End If

            ' PERICOLI
            ItemCurrent = 2

            localCol = 0
            localDTS = New DataSet

            Using localDA As New SqlDataAdapter(" SELECT * FROM dbo.norPericolo ", ConnectionString)
                localDA.FillSchema(localDTS, SchemaType.Source)
            End Using

            If (localDTS.Tables.Count > 0) Then

                localCol = localDTS.Tables(0).Columns.Count

            End If

            ' The threshold for norPericolo is 18 columns: 17 or fewer runs the script.
            If (localCol < 18) Then

                bFix = RunScript("UPD000013c.SQL")
                localRows = RunCommand("UPDATE norPericolo SET Localizzazione = 'IT' where Localizzazione is null")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} pericoli impostati come 'IT'", CStr(localRows))
                If bFix Then

                    iOK += 1

                End If

            Else

                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La tabella 'norPericolo' risulta gia' essere aggiornata")
                iOK += 1

            End If

            ' CARTELLI
            ItemCurrent = 3

            localCol = 0
            localDTS = New DataSet

            Using localDA As New SqlDataAdapter(" SELECT * FROM dbo.norCartello ", ConnectionString)
                localDA.FillSchema(localDTS, SchemaType.Source)
            End Using

            If (localDTS.Tables.Count > 0) Then

                localCol = localDTS.Tables(0).Columns.Count

            End If

            ' The threshold for norCartello is 19 columns: 18 or fewer runs the script.
            If (localCol < 19) Then

                bFix = RunScript("UPD000013d.SQL")
                localRows = RunCommand("UPDATE norCartello SET Localizzazione = 'IT' where Localizzazione is null")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "{0} cartelli impostati come 'IT'", CStr(localRows))
                If bFix Then

                    iOK += 1

                End If

            Else

                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "La tabella 'norCartello' risulta gia' essere aggiornata")
                iOK += 1

            End If

            ' Reached only when no step threw.
            ItemCurrent = 4

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

        Finally

            ' Runs even after an exception and overrides whatever bFix the last script left. For
            ' example, three tables counted gives False.
            bFix = (iOK = 4)

        End Try

        Return bFix

    End Function

#End Region

End Class
