' Two database patches import rows from a packaged archive into the application's cemfu dataset,
' inserting or updating each record by its GUID and keeping a matching Statistiche row for every
' record touched. RunFix loads the archive through proLoadDataSet and requires a Statistiche table
' in it. It then walks a fixed list of table names in order. For each incoming row it loads the
' existing Statistiche and target rows for that GUID into one shared dataset, lets priImportRow
' copy the columns and adjust the counters, and finally writes both tables through their table
' adapters. The two classes differ only in ID, archive name, texts and the first table in the
' list.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core

#Region "Revisione Jallavik.Macchine 24.441.0 / Framework 4.23.7"


#Region "Localizzazione dell'interfaccia in inglese e supporto multilingua (AR1/AR2/CR2/VX1/VX2)"


''' <summary>
''' The attribute repeats the number 41 and the product string "CEMR02", which the ID and Prodotto
''' properties below also return, so all of them must be changed together.
''' </summary>
<AutoFix(41, "Versione 4.8.5 - Localizzazione dell'interfaccia in inglese e supporto multilingua (AR1/AR2/CR2/VX1/VX2)", False, "CEMR02", "4.7.4")>
Public Class patchDB_041_485
    Inherits absPatchSQL

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Short label for the patch, which DS reuses as its first line.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Localizzazione valutazioni in inglese"
        End Get
    End Property
    ''' <summary>
    ''' Builds a three-line description: the CI label, a line with the identifiers, and a line
    ''' describing the change.
    ''' </summary>
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                "ID: 41; AN: 2463" & Environment.NewLine &
                "- Localizzazione dell'interfaccia in inglese e supporto multilingua (AR1/AR2/CR2/VX1/VX2): aggiunto schema e raccolta pericoli"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 41
        End Get
    End Property
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    ''' <summary>
    ''' Maps a part index to a number: 1 gives 4, 2 gives 8, and every other index, such as 0 or 3,
    ''' gives 5. Read in order 1, 2, 3, this yields 4, 8, 5, which matches the "4.8.5" text in the
    ''' attribute.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 8
                Case Else
                    Return 5
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns True only when the archive loads, contains a non-empty Statistiche table, and the
    ''' whole table loop finishes without an exception. A failed row import inside priImportRow does
    ''' not stop the loop; it only skips that row's database writes.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim blnEsito As Boolean = False
        Try
            Dim strFileCSV As String = "UPD000041.zip"

            ' When the archive cannot be loaded, proLoadDataSet gives Nothing, nothing else runs,
            ' and the method returns False.
            Dim dsEXT As DataSet = proLoadDataSet(strFileCSV)
            If Not dsEXT Is Nothing Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                              "File di importazione {0} aperto con successo", strFileCSV)
                ' The archive's Statistiche table sets the progress target: each record is
                ' expected to write one Statistiche row and one target row. For example, 10 rows
                ' give ItemCount 20.
                If dsEXT.Tables.Contains("Statistiche") Then
                    'Vuol dire che sono trattati con la metodologia delle statistiche
                    ItemCount = dsEXT.Tables("Statistiche").Rows.Count * 2
                    ItemCurrent = 0
                    ' An empty Statistiche table leaves ItemCount at 0, so no table is imported
                    ' and the result stays False, even if other tables hold rows.
                    If ItemCount > 0 Then
                        ' One dataset receives every fill for the whole run. Because each adapter
                        ' has ClearBeforeFill off, rows loaded for earlier GUIDs stay in it.
                        Dim dsCEM As New Jallavik.Macchine.Datasets.cemfuDataSet

                        ' Tables are processed, and written to the database, in exactly this array
                        ' order, one table fully before the next.
                        Dim arrTab() As String = {"norPericolo",
                                                       "FascicoloTecnico",
                                                       "docFTVR",
                                                       "docFTVRScheda",
                                                       "docFTVRSchedaAR",
                                                       "docFTVRSchedaARCampo"}
                        For Each strTableName As String In arrTab
                            Dim intImportedRows As Integer = 0
                            ' A name missing from the archive is skipped, but the summary log
                            ' below still runs and reports 0 records for it.
                            If dsEXT.Tables.Contains(strTableName) Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                              "Importazione dalla tabella '{0}'", strTableName)

                                Dim tableEXT As DataTable = dsEXT.Tables(strTableName)
                                ' Selected by name from the typed dataset, so every name in the
                                ' array must also exist as a table in cemfuDataSet.
                                Dim tableCEM As DataTable = dsCEM.Tables(strTableName)

                                For Each rowEXT As DataRow In tableEXT.Rows
                                    ' The GUID column is read as text. A value that is not a valid
                                    ' GUID makes the constructor throw, and because this code is
                                    ' outside priImportRow's own handler, the outer Catch ends the
                                    ' whole run with False.
                                    Dim guidID As New Guid(rowEXT.Item("GUID").ToString)
                                    Dim intAffectedRecords As Integer = 0

                                    ' A fresh Statistiche adapter is created for each row. The
                                    ' fill appends this GUID's statistics row, if one exists, so
                                    ' priImportRow can find it and update it instead of adding a
                                    ' duplicate.
                                    Using taStatistiche As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter
                                        taStatistiche.ClearBeforeFill = False
                                        taStatistiche.FillByStatisticheGUID(dsCEM.Statistiche, guidID)

                                        ' Each case fills the target table for this GUID using
                                        ' that adapter's own query (FillByPericoloGUID, FillByGUID
                                        ' or FillByItem). This lets priImportRow's Rows.Find see
                                        ' an existing record. A table name without a case imports
                                        ' nothing.
                                        Select Case strTableName
                                            Case "norPericolo"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.norPericoloTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByPericoloGUID(dsCEM.norPericolo, guidID)
                                                    ' Only a successful import triggers the writes. The
                                                    ' Statistiche update runs before the table update,
                                                    ' and the two returned counts are added together;
                                                    ' for example, a new record typically adds 1 + 1 =
                                                    ' 2.
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "FascicoloTecnico"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByGUID(dsCEM.FascicoloTecnico, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVR"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVR, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRScheda"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVRScheda, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRSchedaAR"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVRSchedaAR, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRSchedaARCampo"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVRSchedaARCampo, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                        End Select
                                    End Using
                                    ' Adds the rows actually written to the progress counter, so
                                    ' with two writes per record ItemCurrent moves toward the
                                    ' ItemCount set above.
                                    ItemCurrent += intAffectedRecords
                                    intImportedRows += intAffectedRecords
                                Next
                            End If
                            ' Logged once per table name after its rows are done, with the sum of
                            ' the affected counts from both adapters.
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                          "Salvati {0} record sulla tabella '{1}'", intImportedRows, strTableName)
                        Next

                        ' Reached only after every table in the list has been handled without an
                        ' uncaught exception.
                        blnEsito = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception outside priImportRow, for example from loading, parsing a GUID,
            ' filling or updating, is logged as critical and stops the loop. Writes already made
            ' for earlier rows are not undone here.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return blnEsito
    End Function
    ''' <summary>
    ''' Copies one archive row into the matching target table of the shared dataset and creates or
    ''' updates its Statistiche row. It only changes the in-memory dataset; the caller writes to the
    ''' database afterwards. Neither argument is reassigned, so passing them ByRef changes nothing
    ''' for the caller.
    ''' </summary>
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
        Dim blnEsito As Boolean = False
        Try
            ' With either argument Nothing, nothing is changed and False is returned.
            If Not rowEXT Is Nothing AndAlso Not tableCEM Is Nothing Then
                Dim guidID As New Guid(rowEXT.Item("GUID").ToString)
                Dim strCI As String = String.Empty
                Dim intAffectedFields As Integer = 0

                ' The label used in the log messages is the CI column when present and not null;
                ' otherwise it falls back to the GUID text.
                If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then
                    strCI = rowEXT.Item("CI").ToString
                Else
                    strCI = guidID.ToString
                End If

                ' Rows.Find works on the table's primary key, so it only finds the record that the
                ' caller's fill loaded for this GUID. When it finds nothing, a detached new row is
                ' prepared and added to the table later.
                Dim rowCEM As DataRow = tableCEM.Rows.Find(guidID)
                If rowCEM Is Nothing Then
                    rowCEM = tableCEM.NewRow
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                    "Elemento '{0} {1}' non trovato! Lo importo sul database... ",
                                                                    tableCEM.TableName, strCI)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                    "Elemento '{0} {1}' trovato, aggiorno il database... ",
                                                                    tableCEM.TableName, strCI)
                End If

                'Importo tutti i valori. Se hanno delle eccezioni sulle colonne, le gestisco via codice 
                For Each column As DataColumn In rowEXT.Table.Columns
                    ' Only columns that exist in both tables are copied, with nulls written as
                    ' DBNull. Extra archive columns are ignored, and target columns missing from
                    ' the archive keep their value. For example, 6 shared out of 8 archive columns
                    ' logs "importati 6 campi su 8".
                    If tableCEM.Columns.Contains(column.ColumnName) Then
                        If Not rowEXT.IsNull(column) Then
                            rowCEM.Item(column.ColumnName) = rowEXT.Item(column)
                        Else
                            rowCEM.Item(column.ColumnName) = Convert.DBNull
                        End If
                        intAffectedFields += 1
                    End If
                Next

                ' The statistics live in the same dataset that owns the target table, so the
                ' caller's Statistiche update picks up these changes.
                Dim ds As Jallavik.Macchine.Datasets.cemfuDataSet = tableCEM.DataSet
                'Aggiorno la statistica
                Dim stat As Jallavik.Macchine.Datasets.cemfuDataSet.StatisticheRow = ds.Statistiche.FindByGUID(guidID)
                ' A GUID without a statistics row gets one that starts with 0 exports, 1 import
                ' and 1 change, creation and modification times set to now, and the table name
                ' recorded.
                If stat Is Nothing Then
                    stat = ds.Statistiche.NewStatisticheRow
                    stat.ContatoreEsportazioni = 0
                    stat.ContatoreImportazioni = 1
                    stat.ContatoreModifiche = 1
                    stat.GUID = guidID
                    stat.Tabella = tableCEM.TableName
                    stat.UtenteCreazioneCI = "CEM485"
                    stat.UtenteModificaCI = "CEM485"
                    stat.dtCreazione = Now
                    stat.dtModifica = Now
                    ds.Statistiche.AddStatisticheRow(stat)
                Else
                    'Il record esiste già sul database, lo aggiorno
                    stat.UtenteModificaCI = "CEM485"
                    ' For an existing statistics row, the import and change counters each go up by
                    ' one. A second import of the same GUID therefore raises both counters from 1
                    ' to 2.
                    stat.ContatoreImportazioni += 1
                    stat.ContatoreModifiche += 1
                    stat.dtModifica = Now
                End If

                ' A new row is still Detached and must be added before the adapter can insert it.
                ' A found row is already in the table, and adding it again would throw.
                If rowCEM.RowState = DataRowState.Detached Then tableCEM.Rows.Add(rowCEM)

                ' Reports how many archive columns were copied out of the archive table's total
                ' column count.
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                " ... importati {0} campi su {1}", intAffectedFields, rowEXT.Table.Columns.Count)

                blnEsito = True
            End If
        Catch ex As Exception
            ' Errors here, such as a missing primary key for Find or a value rejected by a column,
            ' are logged and return False, so the caller skips the database writes for this row
            ' only.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            blnEsito = False
        End Try
        Return blnEsito
    End Function

End Class
#End Region


#Region "Nuovo schema 'Metodo | Valutazione' per le valutazioni personalizzate per requisito e per pericolo (VX1/VX2)"

''' <summary>
''' The attribute matches this class's ID 42 and product string, and must stay consistent with the
''' properties below.
''' </summary>
<AutoFix(42, "Versione 4.8.5 - Nuovo schema 'Metodo | Valutazione' per le valutazioni personalizzate per requisito e per pericolo (VX1/VX2)", False, "CEMR02", "4.7.4")>
Public Class patchDB_042_485
    Inherits absPatchSQL

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Label returned here and reused as the first line of DS.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Nuovo schema 'Metodo | Valutazione' (VX1/VX2)"
        End Get
    End Property
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                "ID: 42; AN: 2543" & Environment.NewLine &
                "- Nuovo schema 'Metodo | Valutazione' per le valutazioni personalizzate per requisito e per pericolo (VX1/VX2)"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 42
        End Get
    End Property
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 8
                Case Else
                    Return 5
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same import flow as patchDB_041_485.RunFix, reading UPD000042.zip instead. Its
    ''' success rules are the same: a loaded archive with a non-empty Statistiche table, and a loop
    ''' that ends without an uncaught exception.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim blnEsito As Boolean = False
        Try
            Dim strFileCSV As String = "UPD000042.zip"

            Dim dsEXT As DataSet = proLoadDataSet(strFileCSV)
            If Not dsEXT Is Nothing Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                              "File di importazione {0} aperto con successo", strFileCSV)
                If dsEXT.Tables.Contains("Statistiche") Then
                    'Vuol dire che sono trattati con la metodologia delle statistiche
                    ItemCount = dsEXT.Tables("Statistiche").Rows.Count * 2
                    ItemCurrent = 0
                    If ItemCount > 0 Then
                        Dim dsCEM As New Jallavik.Macchine.Datasets.cemfuDataSet

                        ' Unlike patch 41, norPericolo is not in this list, so any such table in
                        ' this archive is never read.
                        Dim arrTab() As String = {"FascicoloTecnico",
                                                       "docFTVR",
                                                       "docFTVRScheda",
                                                       "docFTVRSchedaAR",
                                                       "docFTVRSchedaARCampo"}
                        For Each strTableName As String In arrTab
                            Dim intImportedRows As Integer = 0
                            If dsEXT.Tables.Contains(strTableName) Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                              "Importazione dalla tabella '{0}'", strTableName)

                                Dim tableEXT As DataTable = dsEXT.Tables(strTableName)
                                Dim tableCEM As DataTable = dsCEM.Tables(strTableName)

                                For Each rowEXT As DataRow In tableEXT.Rows
                                    ' An unparsable GUID throws here, outside the per-row handler,
                                    ' which aborts the remaining tables and returns False.
                                    Dim guidID As New Guid(rowEXT.Item("GUID").ToString)
                                    Dim intAffectedRecords As Integer = 0

                                    Using taStatistiche As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter
                                        taStatistiche.ClearBeforeFill = False
                                        taStatistiche.FillByStatisticheGUID(dsCEM.Statistiche, guidID)

                                        Select Case strTableName
                                            Case "FascicoloTecnico"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByGUID(dsCEM.FascicoloTecnico, guidID)
                                                    ' Writes happen only after a successful row import;
                                                    ' the statistics rows are saved first, then the
                                                    ' target table, and the two counts are summed.
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVR"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVR, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRScheda"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVRScheda, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRSchedaAR"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVRSchedaAR, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRSchedaARCampo"
                                                Using taTable As New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                                                    taTable.ClearBeforeFill = False
                                                    taTable.FillByItem(dsCEM.docFTVRSchedaARCampo, guidID)
                                                    If priImportRow(rowEXT, tableCEM) Then
                                                        intAffectedRecords = taStatistiche.Update(dsCEM.Statistiche)
                                                        intAffectedRecords += taTable.Update(tableCEM)
                                                    End If
                                                End Using
                                        End Select
                                    End Using
                                    ' Progress and the per-table total both grow by the number of
                                    ' rows written for this record, which is 0 when priImportRow
                                    ' failed.
                                    ItemCurrent += intAffectedRecords
                                    intImportedRows += intAffectedRecords
                                Next
                            End If
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                          "Salvati {0} record sulla tabella '{1}'", intImportedRows, strTableName)
                        Next

                        blnEsito = True
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return blnEsito
    End Function
    ''' <summary>
    ''' Performs the same in-memory upsert and statistics update as the method in patchDB_041_485,
    ''' working on this class's table list. The database is written afterwards by the caller's
    ''' adapters.
    ''' </summary>
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
        Dim blnEsito As Boolean = False
        Try
            If Not rowEXT Is Nothing AndAlso Not tableCEM Is Nothing Then
                Dim guidID As New Guid(rowEXT.Item("GUID").ToString)
                Dim strCI As String = String.Empty
                Dim intAffectedFields As Integer = 0

                If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then
                    strCI = rowEXT.Item("CI").ToString
                Else
                    strCI = guidID.ToString
                End If

                ' The lookup depends on the caller having filled this GUID's record into the
                ' table; otherwise a new detached row is created and the record is treated as an
                ' insert.
                Dim rowCEM As DataRow = tableCEM.Rows.Find(guidID)
                If rowCEM Is Nothing Then
                    rowCEM = tableCEM.NewRow
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                    "Elemento '{0} {1}' non trovato! Lo importo sul database... ",
                                                                    tableCEM.TableName, strCI)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                    "Elemento '{0} {1}' trovato, aggiorno il database... ",
                                                                    tableCEM.TableName, strCI)
                End If

                'Importo tutti i valori. Se hanno delle eccezioni sulle colonne, le gestisco via codice 
                For Each column As DataColumn In rowEXT.Table.Columns
                    ' Shared columns are copied with nulls kept as DBNull, and each copied column
                    ' counts toward the logged total, whether it held a value or was null.
                    If tableCEM.Columns.Contains(column.ColumnName) Then
                        If Not rowEXT.IsNull(column) Then
                            rowCEM.Item(column.ColumnName) = rowEXT.Item(column)
                        Else
                            rowCEM.Item(column.ColumnName) = Convert.DBNull
                        End If
                        intAffectedFields += 1
                    End If
                Next

                Dim ds As Jallavik.Macchine.Datasets.cemfuDataSet = tableCEM.DataSet
                'Aggiorno la statistica
                Dim stat As Jallavik.Macchine.Datasets.cemfuDataSet.StatisticheRow = ds.Statistiche.FindByGUID(guidID)
                ' New statistics start with 0 exports, 1 import and 1 change. Existing ones have
                ' their import and change counters incremented and their modification time
                ' refreshed.
                If stat Is Nothing Then
                    stat = ds.Statistiche.NewStatisticheRow
                    stat.ContatoreEsportazioni = 0
                    stat.ContatoreImportazioni = 1
                    stat.ContatoreModifiche = 1
                    stat.GUID = guidID
                    stat.Tabella = tableCEM.TableName
                    stat.UtenteCreazioneCI = "CEM485"
                    stat.UtenteModificaCI = "CEM485"
                    stat.dtCreazione = Now
                    stat.dtModifica = Now
                    ds.Statistiche.AddStatisticheRow(stat)
                Else
                    'Il record esiste già sul database, lo aggiorno
                    stat.UtenteModificaCI = "CEM485"
                    stat.ContatoreImportazioni += 1
                    stat.ContatoreModifiche += 1
                    stat.dtModifica = Now
                End If

                ' Only the detached new row needs adding. An existing row found by Find already
                ' belongs to the table.
                If rowCEM.RowState = DataRowState.Detached Then tableCEM.Rows.Add(rowCEM)

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                " ... importati {0} campi su {1}", intAffectedFields, rowEXT.Table.Columns.Count)

                blnEsito = True
            End If
        Catch ex As Exception
            ' A failure is logged as critical and reported as False, leaving the decision to skip
            ' this row's writes to RunFix.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            blnEsito = False
        End Try
        Return blnEsito
    End Function
End Class
#End Region


#End Region
