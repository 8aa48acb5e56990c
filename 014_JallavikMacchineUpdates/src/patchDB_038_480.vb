' Imports data from the package UPD000038.zip into the database through the typed cemfuDataSet and
' its table adapters. RunFix walks six tables in a fixed order. For each imported row it loads the
' matching database rows and the Statistiche entry, then lets priImportRow merge the values and
' create or bump the statistics record, after which both adapters write back. No adapter clears
' before filling, so the shared dsCEM dataset accumulates rows across the whole run. Progress goes
' through ItemCount and ItemCurrent, and any exception is logged and yields False.
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Core
Imports System.Data.SqlClient

Imports Jallavik.Macchine.Datasets

''' <summary>
''' The identifier and product code in the attribute repeat the values returned by ID and Prodotto.
''' </summary>
<AutoFix(38, "Versione 4.8.0 - Risk assessment EN 12100:2010 (VR2/CR2)", , "CEMR02", "4.7.4")>
Public Class patchDB_038_480
    Inherits absPatchSQL

    Public Overrides Function RunFix() As Boolean
        Dim bReturn As Boolean = False
        Dim sFileName As String

        Try
            sFileName = "UPD000038.zip"

            ' A Nothing result skips all work, and RunFix returns False.
            Dim dsEXT As DataSet = proLoadDataSet(sFileName)

            If dsEXT IsNot Nothing Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", sFileName)

                If dsEXT.Tables.Contains("Statistiche") Then
                    ' Progress assumes two writes per statistics entry, one to Statistiche and one
                    ' to a data table, so 5 Statistiche rows in the package give ItemCount 10. A
                    ' missing Statistiche table or zero rows leaves bReturn False, so an empty
                    ' package counts as a failed fix.
                    ItemCount = dsEXT.Tables("Statistiche").Rows.Count * 2
                    ItemCurrent = 0

                    If ItemCount > 0 Then
                        Dim dsCEM As New cemfuDataSet
                        ' Tables are processed in this order. A name absent from the package is
                        ' skipped but is still logged with 0 saved records.
                        Dim arrTables As String() = {"norPericolo", "FascicoloTecnico", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo"}

                        For Each sTableName As String In arrTables
                            Dim iTableCount As Integer = 0

                            If dsEXT.Tables.Contains(sTableName) Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", sTableName)

                                Dim dtEXT As DataTable = dsEXT.Tables(sTableName)
                                Dim dtCEM As DataTable = dsCEM.Tables(sTableName)

                                'importo i dati
                                For Each rowEXT As DataRow In dtEXT.Rows
                                    'carico la statistica 
                                    Dim guItem As Guid = New Guid(rowEXT("GUID").ToString)
                                    Dim iRowsAffected As Integer = 0

                                    ' The GUID read just above must parse from the row's GUID
                                    ' column. A malformed value throws, ends the run through the
                                    ' outer catch and returns False, while tables already
                                    ' processed stay written. A new Statistiche adapter is made
                                    ' per row, but with ClearBeforeFill off each fill adds to
                                    ' dsCEM.Statistiche, so priImportRow's FindByGUID can see this
                                    ' GUID's database entry.
                                    Using daStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter

                                        daStatistiche.ClearBeforeFill = False
                                        daStatistiche.FillByStatisticheGUID(dsCEM.Statistiche, guItem)

                                        ' Every branch follows the same pattern: fill the target
                                        ' table for guItem without clearing, merge the row, then
                                        ' write Statistiche first and the data table second,
                                        ' summing both row counts.
                                        Select Case sTableName
                                            Case "norPericolo"

                                                Using daPericolo As New cemfuDataSetTableAdapters.norPericoloTableAdapter

                                                    'la tabella norPericolo lavora anche sulle statistiche 
                                                    daPericolo.ClearBeforeFill = False
                                                    daPericolo.FillByPericoloGUID(dsCEM.norPericolo, guItem)

                                                    'importo la riga
                                                    If priImportRow(rowEXT, dtCEM) Then
                                                        ' Update sends only pending changes, so this call
                                                        ' carries the new or changed statistics entry, and
                                                        ' accepted changes are not resent by later calls.
                                                        iRowsAffected = daStatistiche.Update(dsCEM.Statistiche)
                                                        ' A row created by priImportRow is in the Added
                                                        ' state and is inserted, while a row found by the
                                                        ' fill and then changed is Modified and is updated.
                                                        iRowsAffected += daPericolo.Update(dtCEM)
                                                    End If
                                                End Using

                                            Case "FascicoloTecnico"

                                                Using daFascicoloTecnico As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter

                                                    'la tabella FascicoloTecnico lavora anche sulle statistiche 
                                                    daFascicoloTecnico.ClearBeforeFill = False
                                                    daFascicoloTecnico.FillByGUID(dsCEM.FascicoloTecnico, guItem)

                                                    'importo la riga
                                                    If priImportRow(rowEXT, dtCEM) Then
                                                        iRowsAffected = daStatistiche.Update(dsCEM.Statistiche)
                                                        iRowsAffected += daFascicoloTecnico.Update(dtCEM)
                                                    End If
                                                End Using

                                            Case "docFTVR"

                                                Using daFTVR As New cemfuDataSetTableAdapters.docFTVRTableAdapter

                                                    'la tabella FTVR lavora anche sulle statistiche 
                                                    daFTVR.ClearBeforeFill = False
                                                    daFTVR.FillByItem(dsCEM.docFTVR, guItem)

                                                    'importo la riga
                                                    If priImportRow(rowEXT, dtCEM) Then
                                                        ' When priImportRow returns False, neither Update
                                                        ' runs and this row adds nothing to the progress
                                                        ' counters.
                                                        iRowsAffected = daStatistiche.Update(dsCEM.Statistiche)
                                                        iRowsAffected += daFTVR.Update(dtCEM)
                                                    End If
                                                End Using

                                            Case "docFTVRScheda"

                                                Using daFTVRScheda As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter

                                                    'la tabella FTVRScheda lavora anche sulle statistiche 
                                                    daFTVRScheda.ClearBeforeFill = False
                                                    daFTVRScheda.FillByItem(dsCEM.docFTVRScheda, guItem)

                                                    'importo la riga
                                                    If priImportRow(rowEXT, dtCEM) Then
                                                        iRowsAffected = daStatistiche.Update(dsCEM.Statistiche)
                                                        iRowsAffected += daFTVRScheda.Update(dtCEM)
                                                    End If
                                                End Using

                                            Case "docFTVRSchedaAR"

                                                Using daFTVRSchedaAR As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter

                                                    'la tabella FTVRSchedaAR lavora anche sulle statistiche 
                                                    daFTVRSchedaAR.ClearBeforeFill = False
                                                    daFTVRSchedaAR.FillByItem(dsCEM.docFTVRSchedaAR, guItem)

                                                    'importo la riga
                                                    If priImportRow(rowEXT, dtCEM) Then
                                                        iRowsAffected = daStatistiche.Update(dsCEM.Statistiche)
                                                        iRowsAffected += daFTVRSchedaAR.Update(dtCEM)
                                                    End If
                                                End Using

                                            Case "docFTVRSchedaARCampo"

                                                Using daFTVRSchedaARCampo As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter

                                                    'la tabella FTVRSchedaARCampo lavora anche sulle statistiche
                                                    daFTVRSchedaARCampo.ClearBeforeFill = False
                                                    daFTVRSchedaARCampo.FillByItem(dsCEM.docFTVRSchedaARCampo, guItem)

                                                    'importo la riga
                                                    If priImportRow(rowEXT, dtCEM) Then
                                                        iRowsAffected = daStatistiche.Update(dsCEM.Statistiche)
                                                        iRowsAffected += daFTVRSchedaARCampo.Update(dtCEM)
                                                    End If
                                                End Using
                                        End Select
                                    End Using

                                    ' ItemCurrent grows by the rows actually written, normally 2
                                    ' per imported row, so it can differ from ItemCount when a
                                    ' table holds a different number of rows than Statistiche.
                                    ItemCurrent += iRowsAffected
                                    iTableCount += iRowsAffected
                                Next
                            End If

                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                                                          "Salvati {0} record sulla tabella '{1}'",
                                                                          CStr(iTableCount), sTableName)
                        Next

                        ' Reached after all six names are visited, even if some rows did not
                        ' import; only an exception returns False from here.
                        bReturn = True
                    End If
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return bReturn
    End Function

    ''' <summary>
    ''' Merges one imported row into tableCEM and records the import in the Statistiche table of the
    ''' same dataset, leaving database writes to the caller. Returns False when either argument is
    ''' Nothing or when an exception occurs; changes made before the exception remain in the
    ''' dataset.
    ''' </summary>
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
        Dim bReturn As Boolean = False

        Try
            If rowEXT IsNot Nothing AndAlso tableCEM IsNot Nothing Then
                'questo update serve come "patch" alla versione corrente dei dataset 
                'che potrebbero non avere tutte le tabelle necessarie 

                'effettuo import delle tabelle nei dataset correnti 
                Dim guRow As Guid = New Guid(rowEXT("GUID").ToString)
                Dim sIdentity As String = String.Empty
                Dim rowCEM As DataRow
                Dim iColCount As Integer = 0

                'carico l'identity o in alternativa il numero di GUID
                If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then
                    ' The identity only labels log messages: the CI value if that column exists
                    ' and is not null, otherwise the GUID text.
                    sIdentity = rowEXT("CI").ToString
                Else
                    sIdentity = guRow.ToString
                End If

                ' Rows.Find searches by primary key, so it sees only rows the caller's fill
                ' already loaded; a GUID not found there leads to a new row.
                rowCEM = tableCEM.Rows.Find(guRow)

                If rowCEM Is Nothing Then
                    'il record non esiste, lo importo nel database 
                    'creo una nuova riga per il salvataggio su database 
                    rowCEM = tableCEM.NewRow
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, sIdentity)
                Else
                    'il record e' stato trovato 
                    'faccio solo l'update dei dati sul database 
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, sIdentity)
                End If

                'copio gli attributi dell'elemento 
                For Each colCount As DataColumn In rowEXT.Table.Columns
                    ' Only columns present in both tables are copied, matched by name, so extra
                    ' import columns are ignored. For example, 12 import columns with 10 in the
                    ' target are logged as 10 fields out of 12.
                    If tableCEM.Columns.Contains(colCount.ColumnName) Then
                        'copio il contenuto della cella
                        If Not rowEXT.IsNull(colCount) _
                            Then
                            rowCEM.Item(colCount.ColumnName) = rowEXT(colCount)
                        Else
                            ' Nulls are written explicitly, so a value already held in the
                            ' database row is cleared rather than kept.
                            rowCEM.Item(colCount.ColumnName) = DBNull.Value
                        End If

                        iColCount += 1
                    End If
                Next

                'faccio il record delle statistiche nella tabella apposita
                Dim docCEM As cemfuDataSet = tableCEM.DataSet
                ' The cast assumes tableCEM belongs to a cemfuDataSet, and FindByGUID sees only
                ' the statistics entries the caller loaded.
                Dim rowStats As cemfuDataSet.StatisticheRow = docCEM.Statistiche.FindByGUID(guRow)

                If rowStats Is Nothing Then
                    ' A new entry starts with one import, one modification and no exports, stamped
                    ' with the fixed user code and the current time.
                    rowStats = docCEM.Statistiche.NewStatisticheRow
                    rowStats.ContatoreEsportazioni = 0
                    rowStats.ContatoreImportazioni = 1
                    rowStats.ContatoreModifiche = 1
                    rowStats.GUID = guRow
                    rowStats.Tabella = tableCEM.TableName
                    rowStats.UtenteCreazioneCI = "CEM480"
                    rowStats.UtenteModificaCI = "CEM480"
                    rowStats.dtCreazione = Now()
                    rowStats.dtModifica = Now()
                    docCEM.Statistiche.AddStatisticheRow(rowStats)
                Else
                    ' An existing entry keeps its creation data. For example, counters at 2
                    ' imports and 5 modifications become 3 and 6.
                    rowStats.UtenteModificaCI = "CEM480"
                    rowStats.ContatoreImportazioni += 1
                    rowStats.ContatoreModifiche += 1
                    rowStats.dtModifica = Now()
                End If

                'inserisco il record nella tabella "real"
                If rowCEM.RowState = DataRowState.Detached Then
                    tableCEM.Rows.Add(rowCEM)
                End If

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", CStr(iColCount), CStr(rowEXT.Table.Columns.Count))

                bReturn = True
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)

            bReturn = False
        End Try

        Return bReturn
    End Function

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Risk assessment EN 12100:2010"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return String.Concat(CI, Environment.NewLine,
                                 "ID: 38; AN: 1473", Environment.NewLine,
                                 "- Risk assessment EN 12100:2010 (VR2/CR2): aggiunta schema e raccolta pericoli (solo italiano)")
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 38
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"

        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 8, and any other index gives 0.
    ''' </summary>
    Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case Is = 1 : Return 4
                Case Is = 2 : Return 8
                Case Else : Return 0
            End Select

        End Get
    End Property

End Class
