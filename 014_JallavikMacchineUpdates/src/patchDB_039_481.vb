Imports System.Data.SqlClient
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports System.Environment
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Enums
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Core.Log

''' <summary>
''' The ID 39 and the product constants here must match IDAutoFix and ProductCode, which the
''' properties below return.
''' </summary>
<AutoFix(39, "Versione 4.8.1 - Correzione raccolta EN ISO 12100 Pericoli", False, patchDB_039_481.ProductCode, patchDB_039_481.ProductMinVersion)> _
Public Class patchDB_039_481
    Inherits absPatchSQL

    Private Const IDAutoFix As Integer = 39
    Friend Const ProductCode As String = "CEMR02"
    Friend Const ProductMinVersion As String = "4.7.4"

    Public Sub New()
    End Sub

#Region " Proprieta' "

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Correzione raccolta EN ISO 12100 Pericoli"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return String.Concat(CI, Environment.NewLine, _
                    "ID: 39; AN: 2470", Environment.NewLine, _
                    "- Correzione raccolta EN ISO 12100 Pericoli: raccolta corretta con l'aggiunta del pericolo 'Taglio o sezionamento' (solo italiano)")
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return IDAutoFix
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return ProductCode
        End Get
    End Property

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 8 and any other index gives 1, so the version reads 4.8.1 as
    ''' in the attribute text.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
        Get
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 8
                Case Else
                    Return 1
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the import file loads, holds a non-empty Statistiche table, and every
    ''' listed table is processed without an exception. The two title changes run first and stay
    ''' applied even when the result is False.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
        Dim bOK As Boolean = False

        Try
            Const FileImportUPD As String = "UPD000039.zip"

            'Visualizzo alcuni messaggi nel Log del programma
            Dim iCount As Integer = RunCommand("UPDATE norPericolo SET Titolo = 'Radiazioni 1' WHERE GUID = 'D7815268-057C-4D1E-B747-4B047D2D7998' ")
            ' The counts from both updates are summed for the log. A GUID not present in the
            ' database adds nothing.
            iCount += RunCommand("UPDATE norPericolo SET Titolo = 'Radiazioni 2' WHERE GUID = 'FD04EA84-F9E0-412C-983C-BF4D457B9BA5' ")
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificato titolo per {0} pericoli della raccolta 'Generale'", iCount)

            'Carico il file di update (da risorsa) e creo il set relativo
            Dim ImportDS As DataSet = proLoadDataSet(FileImportUPD)
            ' If the packaged file cannot be loaded, the collection positions are left as they are
            ' and the result is False.
            If ImportDS IsNot Nothing Then
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", FileImportUPD)

                'Controllo che esista la tabella delle Statistiche
                If ImportDS.Tables.Contains("Statistiche") = True Then
                    'Imposto il totale dei passi da eseguire per l'update
                    'ogni riga della tabella delle statistiche e' un record che verra' modificato
                    'sulle varie tabelle del database quindi 1 pezzo
                    ItemCount = ImportDS.Tables("Statistiche").Rows.Count * 2
                    ' ItemCount assumes two saved records per imported row, one in Statistiche and
                    ' one in the target table: 30 statistic rows give a total of 60 steps.
                    ItemCurrent = 0

                    ' An empty Statistiche table skips the whole import, and the result stays
                    ' False.
                    If ItemCount > 0 Then
                        'Prima di importare il file azzero la posizione dei pericoli della raccolta 'EN ISO 12100 Pericoli'
                        iCount = RunCommand("UPDATE norPericolo SET NodoSX = 0, NodoDX = 0 WHERE GruppoTematico = 'EN ISO 12100 Pericoli' AND Localizzazione = 'IT' ")
                        ' Positions are cleared before the import so that only hazards present in
                        ' the file get new NodoSX and NodoDX values. Italian hazards of this
                        ' collection that are missing from the file keep 0 and 0.
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Azzerata la posizione per {0} pericoli della raccolta 'EN ISO 12100 Pericoli'", iCount)

                        'Uso un dataset di appoggio per l'update
                        Dim CemTmp As New Datasets.cemfuDataSet

                        'Sequenza di importazione
                        Dim OrderTable() As String = {"norPericolo", _
                                                    "FascicoloTecnico", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo"}

                        'Ciclo principale delle tabelle da importare
                        For Each tabella As String In OrderTable
                            ' Counts the records saved for this table only. A table absent from
                            ' the file is skipped without error and logged with 0.
                            Dim iCountTable As Integer = 0

                            'Controllo che il file contenga la tabella
                            If ImportDS.Tables.Contains(tabella) = True Then
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", tabella)

                                'La tabella di funzione contiene i record da importare (file esterno)
                                Dim TablaEXT As DataTable = ImportDS.Tables(tabella)

                                'La tabella di destinazione (database interno Cemento)
                                Dim TablaCEM As DataTable = CemTmp.Tables(tabella)

                                'Importo tutti i record della tabella del file esterno su quella eistente nel database
                                For Each rowEXT As DataRow In TablaEXT.Rows
                                    ' Every imported row needs a GUID column that parses as a
                                    ' Guid. Otherwise the exception ends the run, and tables saved
                                    ' before it are not reverted by this method.
                                    Dim itemGUID As Guid = New Guid(rowEXT("GUID").ToString)
                                    Dim iCountRow As Integer = 0

                                    ' The adapter is created per row, but CemTmp is shared across
                                    ' all rows and tables, so ClearBeforeFill is False to keep
                                    ' earlier rows in it.
                                    Using TA As New Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter
                                        TA.ClearBeforeFill = False
                                        ' Loading the existing statistic for this GUID lets
                                        ' priImportRow find and increment it instead of adding a
                                        ' second row with the same GUID.
                                        TA.FillByStatisticheGUID(CemTmp.Statistiche, itemGUID)

                                        'Aggiorno/Importo a seconda della tabella di competenza
                                        Select Case tabella
                                            Case "norPericolo"
                                                Using TAnorPericolo As New Datasets.cemfuDataSetTableAdapters.norPericoloTableAdapter
                                                    TAnorPericolo.ClearBeforeFill = False
                                                    ' Loading the existing record by GUID is what turns
                                                    ' the import into an update. Without it, Rows.Find
                                                    ' returns nothing and a new row is staged for insert
                                                    ' even when the GUID already exists in the database.
                                                    TAnorPericolo.FillByPericoloGUID(CemTmp.norPericolo, itemGUID)

                                                    'Importo il record corrente del translation e la sua statistica
                                                    If priImportRow(rowEXT, TablaCEM) = True Then
                                                        ' Statistiche is saved before the target table.
                                                        ' iCountRow is normally 2, one per adapter, which
                                                        ' matches the factor in ItemCount. When priImportRow
                                                        ' fails, nothing is saved for this row and it counts
                                                        ' 0.
                                                        iCountRow = TA.Update(CemTmp.Statistiche)
                                                        iCountRow += TAnorPericolo.Update(TablaCEM)
                                                    End If
                                                End Using
                                            Case "FascicoloTecnico"
                                                Using TAFascicoloTecnico As New Datasets.cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
                                                    TAFascicoloTecnico.ClearBeforeFill = False
                                                    TAFascicoloTecnico.FillByGUID(CemTmp.FascicoloTecnico, itemGUID)

                                                    'Importo il record corrente del translation e la sua statistica
                                                    If priImportRow(rowEXT, TablaCEM) = True Then
                                                        iCountRow = TA.Update(CemTmp.Statistiche)
                                                        iCountRow += TAFascicoloTecnico.Update(TablaCEM)
                                                    End If
                                                End Using
                                            Case "docFTVR"
                                                Using TAdocFTVR As New Datasets.cemfuDataSetTableAdapters.docFTVRTableAdapter
                                                    TAdocFTVR.ClearBeforeFill = False
                                                    TAdocFTVR.FillByItem(CemTmp.docFTVR, itemGUID)

                                                    'Importo il record corrente del translation e la sua statistica
                                                    If priImportRow(rowEXT, TablaCEM) = True Then
                                                        iCountRow = TA.Update(CemTmp.Statistiche)
                                                        iCountRow += TAdocFTVR.Update(TablaCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRScheda"
                                                Using TAdocFTVRScheda As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
                                                    TAdocFTVRScheda.ClearBeforeFill = False
                                                    TAdocFTVRScheda.FillByItem(CemTmp.docFTVRScheda, itemGUID)

                                                    'Importo il record corrente del translation e la sua statistica
                                                    If priImportRow(rowEXT, TablaCEM) = True Then
                                                        iCountRow = TA.Update(CemTmp.Statistiche)
                                                        iCountRow += TAdocFTVRScheda.Update(TablaCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRSchedaAR"
                                                Using TAdocFTVRSchedaAR As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
                                                    TAdocFTVRSchedaAR.ClearBeforeFill = False
                                                    TAdocFTVRSchedaAR.FillByItem(CemTmp.docFTVRSchedaAR, itemGUID)

                                                    'Importo il record corrente del translation e la sua statistica
                                                    If priImportRow(rowEXT, TablaCEM) = True Then
                                                        iCountRow = TA.Update(CemTmp.Statistiche)
                                                        iCountRow += TAdocFTVRSchedaAR.Update(TablaCEM)
                                                    End If
                                                End Using
                                            Case "docFTVRSchedaARCampo"
                                                Using TAdocFTVRSchedaARCampo As New Datasets.cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
                                                    TAdocFTVRSchedaARCampo.ClearBeforeFill = False
                                                    TAdocFTVRSchedaARCampo.FillByItem(CemTmp.docFTVRSchedaARCampo, itemGUID)

                                                    'Importo il record corrente del translation e la sua statistica
                                                    If priImportRow(rowEXT, TablaCEM) = True Then
                                                        iCountRow = TA.Update(CemTmp.Statistiche)
                                                        iCountRow += TAdocFTVRSchedaARCampo.Update(TablaCEM)
                                                    End If
                                                End Using
                                        End Select
                                    End Using

                                    'Aumento il contatore delle righe processate
                                    ItemCurrent += iCountRow
                                    iCountTable += iCountRow
                                Next

                            Else
                                'Non eseguo questo caso particolare per compatibilita'
                                '-------------------------------------------------------------------------
                                'Caso particolare: se la tabella non e' presente NON rilancio errore
                                '-------------------------------------------------------------------------

                            End If

                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella '{1}'", iCountTable, tabella)
                        Next

                        'se tutto va' bene
                        bOK = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception leaves bOK False. Records saved by earlier Update calls are not rolled
            ' back here.
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return bOK
    End Function

#End Region

#Region " Metodi Privati "

    'Importa un record (row) sul database Cemento
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
        ' Stages one file row into tableCEM and its statistic into Statistiche of the same
        ' dataset. Nothing is written to the database here; the caller saves both.
        Dim bOK As Boolean = False

        Try
            ' When either argument is Nothing, the result is False with nothing logged.
            If Not IsNothing(rowEXT) AndAlso Not IsNothing(tableCEM) Then
                Dim itemGUID As Guid = New Guid(rowEXT("GUID").ToString)
                Dim itemCI As String = String.Empty
                Dim iCampiScritti As Integer = 0

                'Determino il codice interno se presente
                If rowEXT.Table.Columns.Contains("CI") = True AndAlso Not rowEXT.IsNull("CI") Then
                    ' The CI value is used only in the log messages. Without a CI column, or with
                    ' a null CI, the GUID text is logged instead.
                    itemCI = rowEXT("CI").ToString
                Else
                    itemCI = itemGUID.ToString
                End If

                'Carico dalla tabella CEM il record di appoggio che andra' aggiornato o creato in caso non esista
                'In seguito andro' a compilarlo con i campi provenienti dal file di carico Oggetti
                Dim rowCEM As DataRow = tableCEM.Rows.Find(itemGUID)

                'Determino se si tratta di un nuovo inserimento (Insert) oppure di un Update
                If IsNothing(rowCEM) Then
                    'Oggetto non trovato, lo creo
                    rowCEM = tableCEM.NewRow
                    ' Rows.Find needs the primary key of tableCEM to be the GUID column alone. A
                    ' row is found only if the caller loaded it beforehand.
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, itemCI)
                Else
                    'Oggetto trovato aggiorno i campi con quelli provenienti dall'esterno
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, itemCI)
                End If

                'Ciclo di tutte le colonne della tabella
                For Each columnEXT As DataColumn In rowEXT.Table.Columns

                    'La colonna e' presente anche sulla tabella CEM, non importo campi aggiuntivi da programmi esterni
                    If tableCEM.Columns.Contains(columnEXT.ColumnName) Then
                        'Trasferisco il dato, se nullo lo importo (ossia sovrascrivo qualunque contenuto nel database con lo standard)
                        If rowEXT.IsNull(columnEXT) = False Then rowCEM(columnEXT.ColumnName) = rowEXT(columnEXT) Else rowCEM(columnEXT.ColumnName) = DBNull.Value
                        ' Only columns present in both tables are copied, and a null in the file
                        ' overwrites the database value. Columns missing from the file keep the
                        ' loaded value, or the column default on a new row. Example: 12 file
                        ' columns of which 10 exist in the table log "importati 10 campi su 12".
                        iCampiScritti += 1
                    End If
                Next

                'RECORD UNICO (Memo, RTF)
                Dim CEMDS As Datasets.cemfuDataSet = tableCEM.DataSet
                ' tableCEM must belong to a cemfuDataSet, since its DataSet is assigned to that
                ' type. The caller passes a table of CemTmp, whose Statistiche it saves next.
                Dim rowSTAT As Datasets.cemfuDataSet.StatisticheRow
                rowSTAT = CEMDS.Statistiche.FindByGUID(itemGUID)
                If IsNothing(rowSTAT) Then
                    rowSTAT = CEMDS.Statistiche.NewStatisticheRow
                    ' A new statistic starts with one import, one modification and no exports.
                    rowSTAT.ContatoreEsportazioni = 0
                    rowSTAT.ContatoreImportazioni = 1
                    rowSTAT.ContatoreModifiche = 1
                    rowSTAT.GUID = itemGUID
                    rowSTAT.Tabella = tableCEM.TableName
                    rowSTAT.UtenteCreazioneCI = "CEM481"
                    rowSTAT.UtenteModificaCI = "CEM481"
                    rowSTAT.dtCreazione = Now
                    rowSTAT.dtModifica = Now
                    CEMDS.Statistiche.AddStatisticheRow(rowSTAT)
                Else
                    rowSTAT.UtenteModificaCI = "CEM481"
                    ' An existing statistic is counted once more as imported and as modified.
                    rowSTAT.ContatoreImportazioni += 1
                    rowSTAT.ContatoreModifiche += 1
                    rowSTAT.dtModifica = Now
                End If

                'La riga non era stata aggiunta alla tabella, provvedo subito ad accodarla
                'per effettuare l'inserimento (Insert) sul database SQL
                If rowCEM.RowState = DataRowState.Detached Then
                    ' Only a row created by NewRow is Detached. It is added after all its columns
                    ' are set, because Add checks the table's constraints at that moment. A found
                    ' row is already attached and becomes Modified.
                    tableCEM.Rows.Add(rowCEM)
                End If

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", iCampiScritti, rowEXT.Table.Columns.Count)
                bOK = True
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            ' Any exception makes the row count as not imported, so the caller saves nothing for
            ' it.
            bOK = False
        End Try

        Return bOK
    End Function

#End Region

End Class
