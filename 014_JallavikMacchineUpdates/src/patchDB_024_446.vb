' Merges an amended Norma record and its Requisito rows from the package UPD000024.ZIP into the
' local database for product CEMR02. RunFix loads the matching local Norma, Requisito and
' Statistiche rows into one cemfuDataSet. It then passes the packaged Norma row, and each packaged
' Requisito row, to priImportRow. priImportRow copies fields into new or existing rows and updates
' the per-GUID counters in that same dataset. Only after all merges does RunFix write Statistiche,
' Norma and Requisito back, in that order.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core


<AutoFixAttribute(24, "Versione 4.4.6 - Direttiva macchine emendata", False, "CEMR02")>
Public Class patchDB_024_446
    Inherits absPatchSQL

    Public Overrides ReadOnly Property CI As String
        Get
            Return "Versione 4.4.6 - Direttiva macchine emendata"
        End Get
    End Property

    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                   "ID: " & ID & "; AN: 1256" & Environment.NewLine &
                   "Direttiva macchine emendata"
        End Get
    End Property

    Public Overrides ReadOnly Property ID As Integer
        Get
            Return 24
        End Get
    End Property

    Public Overrides ReadOnly Property Prodotto As String
        Get
            Return "CEMR02"
        End Get
    End Property

    Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
        Get
            ' Index 1 gives 4 and index 2 gives 4. Any other index, 0 and 3 included, falls to
            ' Case Else and gives 6.
            Select Case byIndice
                Case 1
                    Return 4
                Case 2
                    Return 4
                Case Else
                    Return 6
            End Select
        End Get
    End Property

    Public Overrides Function RunFix() As Boolean
        Dim blnFatto As Boolean = False

        Try
            ' If the package loads as Nothing, or lacks the Norma or Requisito table, nothing is
            ' written and RunFix returns False.
            Dim dsEXT As DataSet = proLoadDataSet("UPD000024.ZIP")
            Dim eGUID = BaseApp.Current.GlobalGUID("2006/42/CE")

            If dsEXT IsNot Nothing Then
                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione dir. 2006/42/CE emendata aperto con successo")
                If dsEXT.Tables.Contains("Norma") AndAlso dsEXT.Tables.Contains("Requisito") Then
                    'stime cardinalità
                    ItemCount = dsEXT.Tables("Norma").Rows.Count + dsEXT.Tables("Requisito").Rows.Count
                    ' ItemCount is the row total of both packaged tables, e.g. 1 Norma plus 250
                    ' Requisito gives 251. ItemCurrent rises only for rows priImportRow merges, so
                    ' failed rows leave it short.
                    ItemCurrent = 0

                    'contatore lavorazioni
                    Dim intLavorazioni As Integer = 0
                    'dataset di accesso in scrittura
                    Dim dsCEM As New cemfuDataSet
                    'preleva statistiche
                    Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                        taStatistiche.FillByTabella(dsCEM.Statistiche, "Requisito")
                        ' Requisito statistics are loaded first. Turning off ClearBeforeFill makes
                        ' this second fill append the Norma's own row instead of emptying the
                        ' table, so priImportRow finds existing counters rather than adding new
                        ' ones for GUIDs already tracked.
                        taStatistiche.ClearBeforeFill = False
                        taStatistiche.FillByStatisticheGUID(dsCEM.Statistiche, eGUID)
                    End Using
                    'preleva record interessato sul dataset di accesso
                    Using taNorma As New cemfuDataSetTableAdapters.NormaTableAdapter
                        taNorma.FillByNormaGUID(dsCEM.Norma, eGUID)
                    End Using
                    ' Rows.Find needs a primary key on the packaged table or it throws, hence the
                    ' key on GUID. If the package has no row for eGUID, Find returns Nothing and
                    ' priImportRow returns False, but the requirements are still imported.
                    dsEXT.Tables("Norma").PrimaryKey = {dsEXT.Tables("Norma").Columns("GUID")}
                    'importa la norma
                    If priImportRow(dsEXT.Tables("Norma").Rows.Find(eGUID), dsCEM.Norma) Then
                        ItemCurrent += 1
                    End If
                    'importa i requisiti
                    Using taRequisito As New cemfuDataSetTableAdapters.RequisitoTableAdapter
                        taRequisito.FillByNormaGUID(dsCEM.Requisito, eGUID)
                        For Each rowEXT As DataRow In dsEXT.Tables("Requisito").Select(String.Empty, " NodoSX ASC ")
                            If priImportRow(rowEXT, dsCEM.Requisito) Then
                                ItemCurrent += 1
                            End If
                        Next
                        'salva le statistiche
                        Using taStatistiche As New cemfuDataSetTableAdapters.StatisticheTableAdapter
                            intLavorazioni = taStatistiche.Update(dsCEM.Statistiche)
                        End Using
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella 'Statistiche'", intLavorazioni.ToString)
                        'sallva la norma
                        Using taNorma As New cemfuDataSetTableAdapters.NormaTableAdapter
                            ' ModifiedCurrent Or Added limits the save to rows priImportRow
                            ' created or changed, so rows loaded by the fills and left untouched
                            ' are not sent. Statistiche above is passed whole, and Update likewise
                            ' ignores its unchanged rows.
                            intLavorazioni = taNorma.Update(dsCEM.Norma.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                        End Using
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella 'Norma'", intLavorazioni)
                        'salva i requisiti
                        intLavorazioni = taRequisito.Update(dsCEM.Requisito.Select(String.Empty, String.Empty, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Salvati {0} record sulla tabella 'Requisito'", intLavorazioni)
                        ' The three saves run one after another and no transaction is opened here.
                        ' An exception in a later save leaves earlier tables written while the
                        ' result stays False, and True needs all three to complete.
                        blnFatto = True
                    End Using
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return blnFatto
    End Function

    ''' <summary>
    ''' Merges one packaged row into tableCEM by GUID and updates its counters in tableCEM's
    ''' dataset, which must be a cemfuDataSet with Statistiche loaded. Returns False when rowEXT or
    ''' tableCEM is Nothing, or when any step throws, for example when the GUID column holds text
    ''' that does not parse as a Guid.
    ''' </summary>
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean
        Dim blnFatto As Boolean = False

        Try
            'se l'algoritmo di ricerca guid non ha fallito ...
            If rowEXT IsNot Nothing AndAlso tableCEM IsNot Nothing Then
                Dim tGUID As New Guid(rowEXT("GUID").ToString)
                Dim strCI As String = String.Empty
                Dim intCampiImportati As Integer = 0
                Dim rowCEM As DataRow

                'preliva ci descrittivo record
                If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then
                    strCI = rowEXT("CI").ToString
                Else
                    strCI = tGUID.ToString
                End If
                'preleva record elemento
                rowCEM = tableCEM.Rows.Find(tGUID)
                ' A found row is overwritten in place and ends Modified. Otherwise a detached new
                ' row is filled and attached only after all fields and counters are set, which
                ' leaves it Added.
                If rowCEM Is Nothing Then
                    'non trovato
                    rowCEM = tableCEM.NewRow
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, strCI)
                Else
                    'elemento trovato
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' trovato, aggiorno il database... ", tableCEM.TableName, strCI)
                End If
                'importa tutti i campi disponibili
                For Each columnEXT As DataColumn In rowEXT.Table.Columns
                    'controlla che sia presente sulla tabella locale
                    If tableCEM.Columns.Contains(columnEXT.ColumnName) Then
                        'controlla che non sia nullo
                        If Not rowEXT.IsNull(columnEXT) Then
                            'importa
                            rowCEM(columnEXT.ColumnName) = rowEXT(columnEXT)
                        Else
                            'importa
                            rowCEM(columnEXT.ColumnName) = DBNull.Value
                        End If
                        ' Only columns present in both tables are copied, and nulls are written as
                        ' DBNull so they clear the local value. For example, 12 packaged columns
                        ' of which 10 exist locally logs 10 of 12. Local-only columns keep their
                        ' current or default value.
                        intCampiImportati += 1
                    End If
                Next
                '>>>>>> Statistiche
                'preleva statistiche
                Dim dsCEM As cemfuDataSet = tableCEM.DataSet
                Dim rowSTAT As cemfuDataSet.StatisticheRow = dsCEM.Statistiche.FindByGUID(tGUID)
                'se la riga non è stata trovata ...
                If rowSTAT Is Nothing Then
                    ' A first-seen GUID starts at 0 exports, 1 import and 1 modification. Creation
                    ' and modification are both stamped now, under the fixed user label.
                    rowSTAT = dsCEM.Statistiche.NewStatisticheRow
                    rowSTAT.ContatoreEsportazioni = 0
                    rowSTAT.ContatoreImportazioni = 1
                    rowSTAT.ContatoreModifiche = 1
                    rowSTAT.GUID = tGUID
                    rowSTAT.Tabella = tableCEM.TableName
                    rowSTAT.UtenteCreazioneCI = "JallavikMacchine446"
                    rowSTAT.UtenteModificaCI = "JallavikMacchine446"
                    rowSTAT.dtCreazione = Now
                    rowSTAT.dtModifica = Now
                    dsCEM.Statistiche.AddStatisticheRow(rowSTAT)
                Else
                    'se invece è già esistente ...
                    rowSTAT.UtenteModificaCI = "JallavikMacchine446"
                    ' A known GUID gains one import and one modification per merge, e.g. 2 and 5
                    ' become 3 and 6, while exports stay unchanged.
                    rowSTAT.ContatoreImportazioni += 1
                    rowSTAT.ContatoreModifiche += 1
                    rowSTAT.dtModifica = Now
                End If
                '>>>>>>>> Statistiche

                If rowCEM.RowState = DataRowState.Detached Then tableCEM.Rows.Add(rowCEM)
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", intCampiImportati, rowEXT.Table.Columns.Count)
                blnFatto = True
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            blnFatto = False
        End Try

        Return blnFatto
    End Function

End Class
