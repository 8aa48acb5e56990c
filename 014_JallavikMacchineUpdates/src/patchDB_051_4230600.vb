Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
''' <summary>
''' The ID 51 and product code CEMR02 are repeated by the ID and Prodotto properties below, so a
''' change needs both places.
''' </summary>
<AutoFix(51, "Versione 4.23.06 - Nuovi schemi", False, "CEMR02", "4.7.4")> _
Public Class patchDB_051_4230600
    Inherits absPatchSQL

#Region "Proprietà pubbliche"

#Region "Informazioni sull'aggiornamento"

    Public Overrides ReadOnly Property CI() As String
        Get
            Return "Nuovi schemi"
        End Get
    End Property

    Public Overrides ReadOnly Property DS() As String
        Get
            Return CI & Environment.NewLine & "ID: 51; AN: 3261" & Environment.NewLine & "- Nuovi schemi generici per le Valutazioni dei rischi personalizzate per requisiti"
        End Get
    End Property

    Public Overrides ReadOnly Property ID() As Integer
        Get
            Return 51
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto() As String
        Get
            Return "CEMR02"
        End Get
    End Property

#End Region

#Region "Indici della versione corrente"

    ''' <summary>
    ''' Index 1 gives 4, index 2 gives 23 and every other index gives 6, which reads as version
    ''' 4.23.6.
    ''' </summary>
    Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte

        Get

            Select Case byIndice

                Case 1
                    'Versione maggiore
                    Return 4
                Case 2
                    'Versione minore
                    Return 23
                Case Else
                    'Versione di aggiornamento
                    Return 6

            End Select

        End Get

    End Property

#End Region

#End Region

#Region "Subroutine e funzioni"

    ''' <summary>
    ''' Imports the templates from UPD000051.zip. Returns True only when the file loads, has a
    ''' non-empty Statistiche table and no exception escapes; otherwise it logs and returns False.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean

        Dim bolRet As Boolean = False

        Try

            Dim strFileNameImport As String = "UPD000051.zip"
            Dim datsImport As DataSet = proLoadDataSet(strFileNameImport)

            If (datsImport IsNot Nothing) Then

                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione {0} aperto con successo", strFileNameImport)

                If (datsImport.Tables.Contains("Statistiche")) Then

                    Me.ItemCurrent = 0
                    'Dimensione barra avanzamento
                    Me.ItemCount = (datsImport.Tables("Statistiche").Rows.Count) * 2

                    ' The bar counts two saves for each Statistiche row, so 40 rows give 80. With
                    ' no rows nothing is imported and the result stays False.
                    If (Me.ItemCount > 0) Then

                        Dim datsCEM As New cemfuDataSet

                        'NOTA: NON TOCCARE LA SEQUENZA DEL CICLO CON ARRAY SULLE TABELLE DA SALVARE
                        'Le tabelle seguono l'ordine gerarchico e per usare gli eventi sulla tabella Statistiche ho bisogno
                        'di poter caricare correttamente tutti i figli. Si possono cambiare solo a gruppi di tabelle appartenenti
                        'allo stesso padre
                        Dim arrTables() As String = {"FascicoloTecnico", "docFTVR", "docFTVRScheda", "docFTVRSchedaAR", "docFTVRSchedaARCampo"}

                        For Each strTabella As String In arrTables

                            Dim lngCounter As Integer = 0

                            ' A table missing from the import file is skipped but still logged
                            ' with 0 records saved.
                            If (datsImport.Tables.Contains(strTabella)) Then

                                'Log
                                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Importazione dalla tabella '{0}'", strTabella)

                                'Imposto le tabelle per il salvataggio della valutazione
                                Dim datTableEXT As DataTable = datsImport.Tables(strTabella)
                                Dim datTableCEM As DataTable = datsCEM.Tables(strTabella)

                                ' Every row needs a GUID column in string form. A value that is
                                ' not a GUID throws, and the exception is caught outside the loop,
                                ' so the rest of the import stops.
                                For Each rowEXT As DataRow In datTableEXT.Rows

                                    'Imposto le variabili di appoggio
                                    Dim gdItem As Guid = New Guid(rowEXT("GUID").ToString)
                                    ' This stays 0 when priImportRow fails, so a failed row
                                    ' advances neither the bar nor the table count.
                                    Dim lngRecords As Integer = 0

                                    'Capita se ho un aggiornamento parziale dei dati (cancellato dalle tabelle e scartificato)
                                    'quindi richiamo la routine dentro d un using dell'adapter aprendo l'evento Fill e la lascio
                                    'Popolare i record della tabella CEM Statistiche: se il record che prendo dalle tabelle EXT c'è,
                                    'viene aggiornato, ma se non c'è il Fill della tabella lo genera. la Macchina dei dati si prenderà
                                    'il carico di aggiornare la variabile bolNew. Facendo così però mi occorre che la tabella Statistiche
                                    'sia inzializzata prima delle altre e dell'ordine corretto (sotto il Case "Statistiche").
                                    Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter

                                        ' With ClearBeforeFill off, each fill adds to the rows
                                        ' already loaded. The dataset keeps every Statistiche row
                                        ' read for earlier items, and Update sends only the
                                        ' pending changes.
                                        taStatistiche.ClearBeforeFill = False
                                        taStatistiche.FillByStatisticheGUID(datsCEM.Statistiche, gdItem)

                                        'Apro la connessione soltanto al case utile
                                        Select Case strTabella

                                            Case "FascicoloTecnico"
                                                'Inizializzo il FascicoloTecnico
                                                Using taFascicoloTecnico As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter

                                                    taFascicoloTecnico.ClearBeforeFill = False
                                                    ' The existing row, if any, is loaded first so that
                                                    ' priImportRow can find it by GUID and update it
                                                    ' instead of adding a second copy.
                                                    taFascicoloTecnico.FillByGUID(datsCEM.FascicoloTecnico, gdItem)

                                                    'Muovo i dati dalle tabelle all'adapter e aggiorno le statistiche
                                                    If (Me.priImportRow(rowEXT, datTableCEM)) Then

                                                        ' Statistiche is saved first, then the table row.
                                                        ' lngRecords adds both counts, so one imported row
                                                        ' normally moves the bar by 2.
                                                        lngRecords = taStatistiche.Update(datsCEM.Statistiche)
                                                        lngRecords += taFascicoloTecnico.Update(datTableCEM)

                                                    End If

                                                End Using

                                            Case "docFTVR"
                                                'Inizializzo il docFTVR
                                                Using taDocFTVR As New cemfuDataSetTableAdapters.docFTVRTableAdapter

                                                    taDocFTVR.ClearBeforeFill = False
                                                    taDocFTVR.FillByItem(datsCEM.docFTVR, gdItem)

                                                    'Muovo i dati dalle tabelle all'adapter e aggiorno le statistiche
                                                    If (Me.priImportRow(rowEXT, datTableCEM)) Then

                                                        lngRecords = taStatistiche.Update(datsCEM.Statistiche)
                                                        lngRecords += taDocFTVR.Update(datTableCEM)

                                                    End If

                                                End Using

                                            Case "docFTVRScheda"
                                                'Inizializzo il docFTVRScheda
                                                Using taDocFTVRScheda As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter

                                                    taDocFTVRScheda.ClearBeforeFill = False
                                                    taDocFTVRScheda.FillByItem(datsCEM.docFTVRScheda, gdItem)

                                                    'Muovo i dati dalle tabelle all'adapter e aggiorno le statistiche
                                                    If (Me.priImportRow(rowEXT, datTableCEM)) Then

                                                        lngRecords = taStatistiche.Update(datsCEM.Statistiche)
                                                        lngRecords += taDocFTVRScheda.Update(datTableCEM)

                                                    End If

                                                End Using

                                            Case "docFTVRSchedaAR"
                                                'Inizializzo il docFTVRSchedaAR
                                                Using taDocFTVRSchedaAR As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter

                                                    taDocFTVRSchedaAR.ClearBeforeFill = False
                                                    taDocFTVRSchedaAR.FillByItem(datsCEM.docFTVRSchedaAR, gdItem)

                                                    'Muovo i dati dalle tabelle all'adapter e aggiorno le statistiche
                                                    If (Me.priImportRow(rowEXT, datTableCEM)) Then

                                                        lngRecords = taStatistiche.Update(datsCEM.Statistiche)
                                                        lngRecords += taDocFTVRSchedaAR.Update(datTableCEM)

                                                    End If

                                                End Using

                                            Case "docFTVRSchedaARCampo"
                                                'Inizializzo il docFTVRSchedaARCampo
                                                Using taDocFTVRSchedaARCampo As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter

                                                    taDocFTVRSchedaARCampo.ClearBeforeFill = False
                                                    taDocFTVRSchedaARCampo.FillByItem(datsCEM.docFTVRSchedaARCampo, gdItem)

                                                    'Muovo i dati dalle tabelle all'adapter e aggiorno le statistiche
                                                    If (Me.priImportRow(rowEXT, datTableCEM)) Then

                                                        lngRecords = taStatistiche.Update(datsCEM.Statistiche)
                                                        lngRecords += taDocFTVRSchedaARCampo.Update(datTableCEM)

                                                    End If

                                                End Using

                                        End Select

                                    End Using

                                    'Sommo alla barra
                                    Me.ItemCurrent += lngRecords

                                    'Sommo alla tabella
                                    lngCounter += lngRecords

                                Next

                            End If

                            'Log
                            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella '{1}'", lngCounter, strTabella)

                        Next

                        'Finito prima del tempo se non ci sono record!
                        bolRet = True

                    End If

                End If

            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)

        End Try

        Return bolRet

    End Function

#End Region

    ''' <summary>
    ''' Copies one import row into the matching CEM table and updates its Statistiche row. Returns
    ''' False if either argument is Nothing or if anything fails, after logging the error.
    ''' </summary>
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean

        Dim bolRet As Boolean = False

        Try

            If (rowEXT IsNot Nothing) AndAlso (tableCEM IsNot Nothing) Then

                Dim gdItem As Guid = New Guid(rowEXT("GUID").ToString)
                Dim strID As String = String.Empty
                Dim intFields As Integer = 0

                'Legge il CI e il nome del database che sto aggiornando per sapere se devo creare il record o meno
                If (rowEXT.Table.Columns.Contains("CI")) AndAlso (Not rowEXT.IsNull("CI")) Then
                    strID = rowEXT("CI").ToString
                Else
                    strID = gdItem.ToString
                End If
                ' Rows.Find looks the row up by GUID alone and needs a primary key on tableCEM.
                ' Without a key it throws, and the row is not imported.
                Dim rowCEM As DataRow = tableCEM.Rows.Find(gdItem)
                If (rowCEM Is Nothing) Then
                    rowCEM = tableCEM.NewRow
                    'Log
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, strID)
                Else
                    'Log
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, strID)

                End If

                For Each colEXT As DataColumn In rowEXT.Table.Columns

                    'Copio solo le colonne delle tabelle EXT che esistono sul DB Interno(CEM)
                    If (tableCEM.Columns.Contains(colEXT.ColumnName)) Then
                        ' Nulls are copied too, so an empty field in the import clears the stored
                        ' value.
                        If Not rowEXT.IsNull(colEXT) Then
                            'Aggiorno i campi uguali
                            rowCEM(colEXT.ColumnName) = rowEXT(colEXT)
                        Else
                            'Svuoto i campi
                            rowCEM(colEXT.ColumnName) = Convert.DBNull
                        End If

                        ' This counts only columns present in both tables. 12 import columns of
                        ' which 10 exist in CEM log "importati 10 campi su 12".
                        intFields += 1

                    End If

                Next

                ' tableCEM must belong to a cemfuDataSet; otherwise this conversion throws and the
                ' row is not imported.
                Dim datsCEM As cemfuDataSet = tableCEM.DataSet
                ' The row is found only if the Statistiche fill for this GUID in RunFix has loaded
                ' it.
                Dim rowSTA As cemfuDataSet.StatisticheRow = datsCEM.Statistiche.FindByGUID(gdItem)

                'Aggiorno il log delle Statistiche:
                'Quasta cosa non succede mai ma può sempre accadere. In questo caso è stato fatto ma non collegato a Statistiche
                'Come sembra sia stata già aperta la comunicazione con lo Storico SFT dello stesso elemento.
                If (rowSTA Is Nothing) Then

                    ' A new Statistiche row starts with one import, one modification and no
                    ' exports.
                    rowSTA = datsCEM.Statistiche.NewStatisticheRow
                    rowSTA.ContatoreEsportazioni = 0
                    rowSTA.ContatoreImportazioni = 1
                    rowSTA.ContatoreModifiche = 1
                    rowSTA.GUID = gdItem
                    rowSTA.Tabella = tableCEM.TableName
                    rowSTA.UtenteCreazioneCI = "CEM4230600"
                    rowSTA.UtenteModificaCI = "CEM4230600"
                    rowSTA.dtCreazione = Now
                    rowSTA.dtModifica = Now
                    datsCEM.Statistiche.AddStatisticheRow(rowSTA)

                Else

                    rowSTA.UtenteModificaCI = "CEM4230600"
                    rowSTA.ContatoreImportazioni += 1
                    rowSTA.ContatoreModifiche += 1
                    rowSTA.dtModifica = Now

                End If

                'Accodo la row alla tabella pervia detached nei case
                If rowCEM.RowState = DataRowState.Detached Then

                    ' The new row stays detached while its fields are set and is added only now,
                    ' so it reaches Update as Added with all values in place.
                    tableCEM.Rows.Add(rowCEM)

                End If

                'Log
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", intFields, rowEXT.Table.Columns.Count)

                bolRet = True

            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Warning, ex)

            bolRet = False

        End Try

        Return bolRet

    End Function

End Class
