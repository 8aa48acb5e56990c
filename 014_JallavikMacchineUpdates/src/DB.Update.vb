' Declares five numbered database patches for product CEMR02, each tagged with an AutoFix
' attribute and exposing its ID, title, description and three-part version through overridden
' properties. Two of them do their work in RunFix: one rewrites an RTF font-size code in text
' columns of four tables, the other merges normative references from an imported dataset into
' existing requirement rows. The other three derive from absPatchSQLFixTable and only supply a
' table name, an expected column count and an SQL file name. Both RunFix methods fill typed
' adapters, edit rows in memory, save only modified rows, and report progress through ItemCount,
' ItemCurrent and the global logger.
Imports System.Data.SqlClient
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports System.Linq
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports System.Collections.Generic
Imports Jallavik.Framework.Core

''' <summary>
''' Il testo RTF nei report di stampa viene troncato in presenza di alcuni codici di formattazione.
''' </summary>
''' <remarks></remarks>
<AutoFix(3, "Versione 4.0.6 - Troncatura del testo nei report di stampa", False, "CEMR02")> _
Public Class patchDB_003_406
    Inherits absPatchSQL

    ''' <summary>
    ''' Short title of the patch; it matches the text given in the AutoFix attribute and is reused
    ''' as the first line of DS.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.0.6 - Troncatura del testo nei report di stampa"
        End Get
    End Property
    ''' <summary>
    ''' Descrizione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            ' Builds a three-line text: the CI title, then a line with the ID and the AN value,
            ' then the problem description.
            Return Me.CI + Environment.NewLine + _
                "ID: 3; AN: 516" + Environment.NewLine + _
                "Il testo RTF nei report di stampa viene troncato in presenza di alcuni codici di formattazione."
        End Get
    End Property
    ''' <summary>
    ''' ID dell'update (ritornato sotto il nome "ID").
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            ' Must equal the number passed to the AutoFix attribute above, which is 3 here.
            Return 3
        End Get
    End Property
    ''' <summary>
    ''' Codice del prodotto nella serie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    ''' <summary>
    ''' Versione del database di riferimento per la patch
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' The three parts together give 4.0.6: index 1 returns 4, index 2 returns 0, and every
            ' other index, including 0 and 3, falls to Case Else and returns 6.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 0
                Case Else
                    Return 6
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Le tabelle che occorre verificare sono quelle con testo RTF
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function RunFix() As Boolean
        ' Stays False unless all four tables are corrected and no exception escapes, so any
        ' failure makes the whole patch report failure.
        Dim blnRet As Boolean = False
        Try
            ' Counts the tables whose correction succeeded; it is compared with 4 at the end, one
            ' per table handled below.
            Dim lCorrettoTabelle As Integer = 0
            Dim lContatore As Integer = 0
            Using ds As New cemfuDataSet
                ' Columns of the risk-assessment table that hold RTF text; RTFFixTable skips any
                ' name the table does not have.
                Dim RTFFields As New List(Of String)
                'Caratteristiche Pericoli e Requisiti
                RTFFields.Add("LocalizzazionePericolo")
                RTFFields.Add("Provvedimenti")
                RTFFields.Add("IndicazioniManuale")
                RTFFields.Add("Note")
                RTFFields.Add("RischioResiduo")
                ' Each table uses its own adapter, disposed before the next table, while the
                ' single typed dataset holds all four filled tables.
                Using ta As New cemfuDataSetTableAdapters.docFTASSchedaVRTableAdapter
                    ' Loads every row of the table, with no filter, so all of them are examined.
                    ta.Fill(ds.docFTASSchedaVR)
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione tabella '{0}'...", {ds.docFTASSchedaVR.TableName})
                    If RTFFixTable(ds.docFTASSchedaVR.Select(), RTFFields) Then
                        lCorrettoTabelle += 1
                        ' Only rows whose state is ModifiedCurrent are sent to the database, so
                        ' rows RTFFixTable left untouched cost no update; lContatore receives the
                        ' number of rows saved.
                        lContatore = ta.Update(ds.docFTASSchedaVR.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione completata, {0} righe salvate", lContatore)
                    Else
                        ' The counter is not incremented here, so the patch will end with a False
                        ' result even though the remaining tables are still processed.
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Correzione non riuscita")
                    End If
                End Using
                'Norme, elimino dal filtro i CAP per accelerare il processo verso le tabelle dove effettivamente c'è testo RTF
                RTFFields = New List(Of String)
                ' From here on the same one-field list, holding only DS, is passed for the three
                ' remaining tables.
                RTFFields.Add("DS")
                'Cartelli
                Using ta As New cemfuDataSetTableAdapters.norCartelloTableAdapter
                    ta.Fill(ds.norCartello)
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione tabella '{0}'...", {ds.norCartello.TableName})
                    ' Rows whose Tipo is 'CAP' are excluded from the correction; they are not
                    ' modified and so are not saved either.
                    If RTFFixTable(ds.norCartello.Select(" Tipo <> 'CAP' "), RTFFields) Then
                        lCorrettoTabelle += 1
                        lContatore = ta.Update(ds.norCartello.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione completata, {0} righe salvate", lContatore)
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Correzione non riuscita")
                    End If
                End Using
                'Pericoli
                Using ta As New cemfuDataSetTableAdapters.norPericoloTableAdapter
                    ta.Fill(ds.norPericolo)
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione tabella '{0}'...", {ds.norPericolo.TableName})
                    ' Same filter and same DS field as for the signs table.
                    If RTFFixTable(ds.norPericolo.Select(" Tipo <> 'CAP' "), RTFFields) Then
                        lCorrettoTabelle += 1
                        lContatore = ta.Update(ds.norPericolo.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione completata, {0} righe salvate", lContatore)
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Correzione non riuscita")
                    End If
                End Using
                'Requisiti
                Using ta As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                    ta.Fill(ds.Requisito)
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione tabella '{0}'...", {ds.Requisito.TableName})
                    ' Third and last table using the DS field; after it succeeds, lCorrettoTabelle
                    ' can reach 4.
                    If RTFFixTable(ds.Requisito.Select(" Tipo <> 'CAP' "), RTFFields) Then
                        lCorrettoTabelle += 1
                        lContatore = ta.Update(ds.Requisito.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Correzione completata, {0} righe salvate", lContatore)
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Correzione non riuscita")
                    End If
                End Using
            End Using
            ' True only if all four RTFFixTable calls returned True; an exception thrown by Fill
            ' or Update jumps to the Catch and leaves the result False.
            blnRet = lCorrettoTabelle = 4
        Catch ex As Exception
            ' The exception is logged as critical and the function returns False; rows already
            ' saved for earlier tables stay saved.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return blnRet
    End Function

    ''' <summary>
    ''' Replaces the RTF control word \fs17 with \fs16 in the given columns of the given rows,
    ''' changing rows in memory only; the caller saves them. Returns True unless an unexpected
    ''' exception escapes; a failure on a single field value is only logged.
    ''' </summary>
    Private Function RTFFixTable(rows() As DataRow, campi As List(Of String)) As Boolean
        Dim blnCorretto As Boolean = False
        Try
            ' Progress total is rows times fields, for example 120 rows and 5 fields give 600
            ' steps; with no rows or no fields it is 0 and the loops are skipped.
            ItemCount = rows.Length * campi.Count
            ItemCurrent = 0
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Trovate {0} righe su {1} campi", rows.Length, campi.Count)
            'Correzioni
            If ItemCount > 0 Then
                ' Fields form the outer loop, so progress advances field by field across all rows.
                For Each strCampo As String In campi
                    For Each row As DataRow In rows
                        'Controllo presenza colonna, non tutte le tabelle hanno tutti i campi
                        If Not row.Table.Columns.Contains(strCampo) And Not row.Table.Columns.GetType Is GetType(String) Then
                            ' When the table lacks this column, the whole field is skipped at its
                            ' first row, so progress jumps by the full row count to stay in step
                            ' with ItemCount.
                            ItemCurrent += rows.Length
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Campo '{0}' saltato", strCampo)
                            Exit For
                        End If
                        'Correzione riga
                        If Not row.IsNull(strCampo) Then
                            ' A failure on a single value is logged as a warning and the loop
                            ' moves on to the next row instead of aborting the table.
                            Try
                                Dim strtxt = row(strCampo).ToString
                                ' In RTF, \fsN sets the font size in half-points, so this turns
                                ' every 8.5 pt run into 8 pt; it uses the Visual Basic Replace
                                ' function, which changes every occurrence in the text.
                                strtxt = Replace(strtxt, "\fs17", "\fs16")
                                ' The value is written back only when the text actually changed;
                                ' otherwise the row keeps its Unchanged state and is not counted
                                ' among the ModifiedCurrent rows that the caller saves.
                                If strtxt <> row(strCampo).ToString Then
                                    row(strCampo) = strtxt
                                End If
                            Catch ex As Exception
                                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Attenzione, non e' stato possibile convertire un campo")
                                BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)
                            End Try
                        End If
                        ' One progress step per row and field, including rows whose value is null.
                        ItemCurrent += 1
                    Next
                    'Esito del Fix
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Campo '{0}' corretto", strCampo)
                Next
            End If
            ' Forces progress to the total, so it reads complete even when fields were skipped or
            ' ItemCount was 0.
            ItemCurrent = ItemCount
            ' Reached also when no rows matched the filter, so an empty table counts as corrected.
            blnCorretto = True
        Catch ex As Exception
            ' Only exceptions outside the per-value Try land here; the function then returns False
            ' and the caller logs a failed correction.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return blnCorretto
    End Function
End Class   'patchDB_003_406

''' <summary>
''' Un requisiti può contenere una breve descrizione delle norme che lo riguardano;
''' si aggiunge un campo testuale "Norme B/C" che lo memorizzerà nel database. 
''' </summary>
''' <remarks></remarks>
<AutoFix(4, "Versione 4.0.8 - Aggiunta campo 'Norme B/C'", False, "CEMR02", True)> _
Public Class patchDB_004_408
    Inherits absPatchSQLFixTable

    ''' <summary>
    ''' Title matching the AutoFix attribute, which here also carries a final True argument not
    ''' present on the patches with their own RunFix.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.0.8 - Aggiunta campo 'Norme B/C'"
        End Get
    End Property
    ''' <summary>
    ''' Descrizione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            ' Same three-line layout as the other patches: title, ID and AN line, then the
            ' description.
            Return Me.CI + Environment.NewLine + _
                "ID: 4; AN: 678" + Environment.NewLine + _
                "Nella tabella 'docFTASScheda' (che raccoglie le schede di valutazione del rischio) viene aggiunto " + _
                "un nuovo campo testuale 'Norme B/C'"
        End Get
    End Property
    ''' <summary>
    ''' ID dell'update (ritornato sotto il nome "ID").
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 4
        End Get
    End Property
    ''' <summary>
    ''' Codice del prodotto nella serie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    ''' <summary>
    ''' Versione del database di riferimento per la patch
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Gives version 4.0.8: 4 for index 1, 0 for index 2, 8 for any other index.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 0
                Case Else
                    Return 8
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Table handled by the base class for this patch; the description names it as the one gaining
    ''' the 'Norme B/C' field.
    ''' </summary>
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "docFTASScheda"
        End Get
    End Property
    ''' <summary>
    ''' Column count the base class is given for docFTASScheda.
    ''' </summary>
    Public Overrides ReadOnly Property ExpectedColumns As Integer
        Get
            Return 10
        End Get
    End Property
    ''' <summary>
    ''' Name of the SQL script handed to the base class; the number in the name matches the patch ID
    ''' 4.
    ''' </summary>
    Public Overrides ReadOnly Property SQLFileName As String
        Get
            Return "UPD000004.SQL"
        End Get
    End Property
End Class   'patchDB_004_408

''' <summary>
''' Aggiunta dei riferimenti normativi per la dir. 2006/42/CE preservando eventuali valori già inseriti dall'utente
''' </summary>
''' <remarks></remarks>
<AutoFix(5, "Versione 4.0.8 - Riferimenti normativi requisiti per direttiva 2006/42/CE", False, "CEMR02")> _
Public Class patchDB_005_408
    Inherits absPatchSQL

    ''' <summary>
    ''' Shares version 4.0.8 with patch 4 but has its own ID 5 and does its work in code rather than
    ''' through an SQL file.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.0.8 - Riferimenti normativi requisiti per direttiva 2006/42/CE"
        End Get
    End Property
    ''' <summary>
    ''' Descrizione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            Return Me.CI + Environment.NewLine + _
                "ID: 5; AN: 725" + Environment.NewLine + _
                "Aggiunta dei riferimenti normativi per la dir. 2006/42/CE preservando eventuali valori già " + _
                "inseriti dall'utente"
        End Get
    End Property
    ''' <summary>
    ''' ID dell'update (ritornato sotto il nome "ID").
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 5
        End Get
    End Property
    ''' <summary>
    ''' Codice del prodotto nella serie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    ''' <summary>
    ''' Versione del database di riferimento per la patch
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Gives version 4.0.8, the same as patch 4.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 0
                Case Else
                    Return 8
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Merges the NormeRiferimento values of an imported Requisito table into the database rows of
    ''' the same requirements, matching by GUID. Existing values are kept and only missing
    ''' references are appended; the result is True when there was nothing to change or when the
    ''' save reports at least as many rows as were changed.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim blnRet As Boolean = False
        Try
            ' If the import cannot be loaded the result is Nothing, nothing else runs, and the
            ' function returns False.
            Dim dsImport As DataSet = proLoadDataSet("UPD000005.ZIP")
            ' Every later step, including the save, happens only inside this branch.
            If Not dsImport Is Nothing Then
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione dir. 2006/42/CE aperto con successo")
                Using ds As New cemfuDataSet
                    Using taRequisito As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                        ' Loads only the requirement rows belonging to the standard whose GUID the
                        ' application maps to "2006/42/CE".
                        taRequisito.FillByNormaGUID(ds.Requisito, BaseApp.Current.GlobalGUID("2006/42/CE"))
                        ' No rows means the standard is not in the database; only a warning is
                        ' logged and the result stays False.
                        If (ds.Requisito.Rows.Count = 0) Then
                            BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Impossibile aprire la direttiva!")
                        Else
                            Dim aggiornati As Integer = 0
                            Using dtImportRequisito As DataTable = dsImport.Tables("Requisito")
                                ' Import rows with a null NormeRiferimento are ignored, so they
                                ' can never clear a value already in the database.
                                Dim rowImportRequisito() As DataRow = dtImportRequisito.Select(" NormeRiferimento is not null ")
                                ' Progress counts the import rows to examine, not the database
                                ' rows.
                                ItemCount = rowImportRequisito.Length
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Trovati {0} requisiti da esaminare", {ItemCount.ToString})
                                ItemCurrent = 0
                                For Each rowImport As DataRow In rowImportRequisito
                                    ' A GUID text that cannot be parsed throws, which exits
                                    ' through the outer Catch before the save, so no row is
                                    ' written at all.
                                    Dim guidRequisito As Guid = New Guid(rowImport.Item("GUID").ToString)
                                    Dim strNorme As String = rowImport.Item("NormeRiferimento").ToString
                                    ' Looks up the row by its primary key among the rows loaded
                                    ' above; a requirement outside that standard is not found.
                                    Dim rowRequisito As cemfuDataSet.RequisitoRow = ds.Requisito.FindByGUID(guidRequisito)
                                    Dim changedRow As Boolean = False
                                    If rowRequisito Is Nothing Then
                                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Requisito {0} non trovato!", {guidRequisito.ToString})
                                    ElseIf rowRequisito.IsNormeRiferimentoNull OrElse String.IsNullOrEmpty(rowRequisito.NormeRiferimento.Trim) Then
                                        ' An empty or blank current value is simply replaced by
                                        ' the whole imported text, unchanged and untrimmed.
                                        rowRequisito.NormeRiferimento = strNorme
                                        aggiornati += 1
                                    Else
                                        Dim currnorm As String = rowRequisito.NormeRiferimento
                                        If currnorm <> strNorme Then
                                            ' Imported references are separated by semicolons and
                                            ' each one is trimmed. For example, a current value
                                            ' "EN 1; EN 2" and an import "EN 2;EN 3" give "EN 1;
                                            ' EN 2; EN 3", because only "EN 3" is absent.
                                            Dim asNorme() As String = strNorme.Split(";")
                                            For Each norma As String In asNorme
                                                norma = norma.Trim
                                                ' An empty piece, such as the one after a trailing
                                                ' semicolon, is always contained and so is never
                                                ' appended.
                                                If Not currnorm.Contains(norma) Then
                                                    currnorm = currnorm + "; " + norma
                                                End If
                                            Next
                                            ' Only a row whose text really grew is modified and
                                            ' counted, so rows already holding every reference
                                            ' keep their Unchanged state and are left out of the
                                            ' save.
                                            If currnorm <> rowRequisito.NormeRiferimento Then
                                                rowRequisito.NormeRiferimento = currnorm
                                                aggiornati = aggiornati + 1
                                            End If
                                        End If
                                    End If
                                    ItemCurrent = ItemCurrent + 1
                                Next
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Effettuate {0} sostituzioni", {aggiornati.ToString})
                            End Using   'Ora salvo tutti i record aggiornati su db
                            ' With no changed row the adapter is not called at all.
                            If aggiornati > 0 Then
                                Dim aggiorPerRiga As Integer = 0
                                ' Sends only the rows modified by the loop, as in patch 3.
                                aggiorPerRiga = taRequisito.Update(ds.Requisito.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent))
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificati {0} record sul database", {aggiorPerRiga.ToString})
                                ' Success needs the rows saved to be at least the rows changed;
                                ' for example 12 changed and 12 saved give True, 12 changed and 10
                                ' saved give False.
                                blnRet = (aggiorPerRiga >= aggiornati)
                            Else
                                ' Nothing to merge counts as success, so running the patch again
                                ' after it has completed still reports True.
                                blnRet = True
                            End If
                        End If
                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Exceptions from loading, parsing or saving all end here and make the function return
            ' False.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try
        Return blnRet
    End Function
End Class   'patchDB_005_408

''' <summary>
''' Aggiunta del campo testuale 'Tipo prodotto' per la tabella 'Macchina'
''' </summary>
''' <remarks></remarks>
<AutoFix(6, "Versione 4.1.0 - Campo 'Tipo Prodotto' in 'Proprietà Macchina'", False, "CEMR02", True)> _
Public Class patchDB_006_410
    Inherits absPatchSQLFixTable

    ''' <summary>
    ''' Title matching the AutoFix attribute, which also carries the final True argument like the
    ''' other table patches.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.1.0 - Campo 'Tipo Prodotto' in 'Proprietà Macchina'"
        End Get
    End Property
    ''' <summary>
    ''' Descrizione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            Return Me.CI + Environment.NewLine + _
                "ID: 6; AN: 572" + Environment.NewLine + _
                "Aggiunta del campo testuale 'Tipo prodotto' per la tabella 'Macchina'"
        End Get
    End Property
    ''' <summary>
    ''' ID dell'update (ritornato sotto il nome "ID").
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 6
        End Get
    End Property
    ''' <summary>
    ''' Codice del prodotto nella serie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    ''' <summary>
    ''' Versione del database di riferimento per la patch
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Gives version 4.1.0: 4 for index 1, 1 for index 2, and 0 for every other index.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 1
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Table handled by the base class; the description names it as the one gaining the 'Tipo
    ''' prodotto' field.
    ''' </summary>
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "Macchina"
        End Get
    End Property
    ''' <summary>
    ''' Column count the base class is given for Macchina.
    ''' </summary>
    Public Overrides ReadOnly Property ExpectedColumns As Integer
        Get
            Return 21
        End Get
    End Property
    ''' <summary>
    ''' SQL script for this patch, numbered like its ID 6.
    ''' </summary>
    Public Overrides ReadOnly Property SQLFileName As String
        Get
            Return "UPD000006.SQL"
        End Get
    End Property

End Class   'patchDB_006_410

''' <summary>
''' Aggiunta tabella 'relRTFAllegato' e relative relazioni
''' </summary>
''' <remarks></remarks>
<AutoFix(7, "Versione 4.1.0 - Gestione immagini per i campi delle valutazioni del requisito", False, "CEMR02", True)> _
Public Class patchDB_007_410
    Inherits absPatchSQLFixTable

    ''' <summary>
    ''' Shares version 4.1.0 with patch 6 but has its own ID 7 and its own SQL script.
    ''' </summary>
    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.1.0 - Gestione immagini per i campi delle valutazioni del requisito"
        End Get
    End Property
    ''' <summary>
    ''' Descrizione
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property DS As String
        Get
            Return Me.CI + Environment.NewLine + _
                "ID: 7; AN: 398" + Environment.NewLine + _
                "Aggiunta tabella 'relRTFAllegato' e relative relazioni"
        End Get
    End Property
    ''' <summary>
    ''' ID dell'update (ritornato sotto il nome "ID").
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 7
        End Get
    End Property
    ''' <summary>
    ''' Codice del prodotto nella serie
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property
    ''' <summary>
    ''' Versione del database di riferimento per la patch
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Gives version 4.1.0, the same as patch 6.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 1
                Case Else
                    Return 0
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The table this patch adds, according to its summary and description, together with its
    ''' relations.
    ''' </summary>
    Public Overrides ReadOnly Property TableName As String
        Get
            Return "relRTFAllegato"
        End Get
    End Property
    ''' <summary>
    ''' Column count the base class is given for relRTFAllegato.
    ''' </summary>
    Public Overrides ReadOnly Property ExpectedColumns As Integer
        Get
            Return 2
        End Get
    End Property
    ''' <summary>
    ''' SQL script for this patch, numbered like its ID 7.
    ''' </summary>
    Public Overrides ReadOnly Property SQLFileName As String
        Get
            Return "UPD000007.SQL"
        End Get
    End Property

End Class   'patchDB_007_410
