' Patches 54 to 61 of this part name
' the package, its tables and the user code, and fill and save each destination table themselves.
' The import itself is the one that patches 38, 41 and 42 carry in their own RunFix.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets

''' <summary>
''' A patch that imports the rows of some tables from a package (SourceFileName) into the local
''' database. For each row of each table in SourceTableNames, in that order, it loads the local
''' row with the same GUID (proFillBySourceGuid) and its statistics, copies the package's values
''' into it, creates or bumps its Statistiche entry and saves both (proUpdateDestination).
''' </summary>
Public MustInherit Class absPatchSQLImportTables
    Inherits absPatchSQL

    ''' <summary>Name of the package that holds the rows to import.</summary>
    Public MustOverride ReadOnly Property SourceFileName As String

    ''' <summary>Tables to import, in the order they are imported.</summary>
    Public MustOverride ReadOnly Property SourceTableNames As String()

    ''' <summary>User code stamped on the Statistiche entries that the import creates.</summary>
    Public MustOverride ReadOnly Property UtenteCreazioneCI As String

    ''' <summary>User code stamped on the Statistiche entries that the import creates or changes.</summary>
    Public MustOverride ReadOnly Property UtenteModificaCI As String

    ''' <summary>Loads into dsDestination the local rows of the table that have the given GUID; returns how many.</summary>
    Protected MustOverride Function proFillBySourceGuid(sSourceTableName As String, gSourceGuid As Guid, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer

    ''' <summary>Saves the pending rows of the table; returns the rows written.</summary>
    Protected MustOverride Function proUpdateDestination(sSourceTableName As String, dsDestination As cemfuDataSet, tableDestination As DataTable) As Integer

    ''' <summary>
    ''' True when the package loads, holds at least one row of the listed tables, and every table
    ''' is processed without an exception. A row that can't be copied is logged and skipped.
    ''' Progress counts two records a row: its statistics and the row itself.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim dsSource As DataSet = proLoadDataSet(SourceFileName)
            If dsSource IsNot Nothing Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", SourceFileName)

                Dim iRows As Integer = 0
                For Each sTableName As String In SourceTableNames
                    If dsSource.Tables.Contains(sTableName) Then iRows += dsSource.Tables(sTableName).Rows.Count
                Next
                ItemCount = iRows * 2
                ItemCurrent = 0

                If ItemCount > 0 Then
                    ' One dataset for the whole import: rows and statistics loaded for earlier
                    ' GUIDs stay, and each Update sends only what is still pending.
                    Using dsDestination As New cemfuDataSet
                        For Each sTableName As String In SourceTableNames
                            Dim iSaved As Integer = 0
                            If dsSource.Tables.Contains(sTableName) Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", sTableName)
                                Dim tableDestination As DataTable = dsDestination.Tables(sTableName)

                                For Each rowSource As DataRow In dsSource.Tables(sTableName).Rows
                                    Dim gSourceGuid As New Guid(rowSource.Item("GUID").ToString)
                                    Dim iAffected As Integer = 0

                                    Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                                        taStatistiche.ClearBeforeFill = False
                                        taStatistiche.FillByStatisticheGUID(dsDestination.Statistiche, gSourceGuid)
                                        proFillBySourceGuid(sTableName, gSourceGuid, dsDestination, tableDestination)
                                        If proImportRow(rowSource, tableDestination) Then
                                            iAffected = taStatistiche.Update(dsDestination.Statistiche)
                                            iAffected += proUpdateDestination(sTableName, dsDestination, tableDestination)
                                        End If
                                    End Using

                                    ItemCurrent += iAffected
                                    iSaved += iAffected
                                Next
                            End If
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella '{1}'", iSaved, sTableName)
                        Next
                    End Using
                    bReturn = True
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Copies one package row into the local row with its GUID (a new row when none is loaded) and
    ''' creates or bumps its Statistiche entry, leaving both pending. False, logged, on any error.
    ''' </summary>
    Protected Overridable Function proImportRow(rowSource As DataRow, tableDestination As DataTable) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim gGuid As New Guid(rowSource.Item("GUID").ToString)
            Dim sCI As String = gGuid.ToString
            If rowSource.Table.Columns.Contains("CI") AndAlso Not rowSource.IsNull("CI") Then sCI = rowSource.Item("CI").ToString

            Dim rowDestination As DataRow = tableDestination.Rows.Find(gGuid)
            If rowDestination Is Nothing Then
                rowDestination = tableDestination.NewRow
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableDestination.TableName, sCI)
            Else
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableDestination.TableName, sCI)
            End If

            Dim iFields As Integer = 0
            For Each column As DataColumn In rowSource.Table.Columns
                If tableDestination.Columns.Contains(column.ColumnName) Then
                    rowDestination.Item(column.ColumnName) = If(rowSource.IsNull(column), Convert.DBNull, rowSource.Item(column))
                    iFields += 1
                End If
            Next

            Dim ds As cemfuDataSet = tableDestination.DataSet
            Dim stat As cemfuDataSet.StatisticheRow = ds.Statistiche.FindByGUID(gGuid)
            If stat Is Nothing Then
                stat = ds.Statistiche.NewStatisticheRow
                stat.GUID = gGuid
                stat.Tabella = tableDestination.TableName
                stat.ContatoreEsportazioni = 0
                stat.ContatoreImportazioni = 1
                stat.ContatoreModifiche = 1
                stat.UtenteCreazioneCI = UtenteCreazioneCI
                stat.UtenteModificaCI = UtenteModificaCI
                stat.dtCreazione = Now
                stat.dtModifica = Now
                ds.Statistiche.AddStatisticheRow(stat)
            Else
                stat.UtenteModificaCI = UtenteModificaCI
                stat.ContatoreImportazioni += 1
                stat.ContatoreModifiche += 1
                stat.dtModifica = Now
            End If

            If rowDestination.RowState = DataRowState.Detached Then tableDestination.Rows.Add(rowDestination)

            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", iFields, rowSource.Table.Columns.Count)
            bReturn = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return bReturn
    End Function

End Class
