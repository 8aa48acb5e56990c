' Imports English-localized hazards and signs from the packaged file UPD000015.ZIP into the local
' norPericolo and norCartello tables. RunFix first fills Statistiche and norPericolo, then
' norCartello before its own loop. It passes each external row with Localizzazione 'EN', in
' ascending NodoSX order, to priImportRow. priImportRow adds the row only if its GUID is not
' already present, and creates or touches the matching Statistiche row. Statistiche is saved
' first, then only the EN rows that were added or modified in each element table. A missing file,
' a missing table or any exception makes RunFix return False.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

<AutoFix(15, "Versione 4.3.0 - Localizzazione inglese pericoli e cartelli", False, "CEMR02")>
Public Class patchDB_015_430
    Inherits absPatchSQL

#Region "Public "

    Public Sub New()
    End Sub

    Public Overrides ReadOnly Property CI As String = "Versione 4.3.0 - Localizzazione inglese pericoli e cartelli"
    Public Overrides ReadOnly Property DS As String
        Get
            Return CI & Environment.NewLine &
                "ID: 15; AN: 598" & Environment.NewLine &
                "Aggiunta localizzazione inglese pericoli e cartelli"
        End Get
    End Property
    Public Overrides ReadOnly Property ID As Integer = 15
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

        Try
            Dim localDTS As DataSet = proLoadDataSet("UPD000015.ZIP")

            ' A Nothing result skips all work and returns False without a log entry.
            If Not localDTS Is Nothing Then

                BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "File di importazione pericoli e cartelli aperto con successo")

                ' Both tables are required. If either is absent, nothing is imported and the
                ' result stays False.
                If localDTS.Tables.Contains("norPericolo") AndAlso
                    localDTS.Tables.Contains("norCartello") Then

                    ' ItemCurrent advances only for rows actually imported. With 30 hazards and 20
                    ' signs, 5 of them already present, progress ends at 45 of 50.
                    ItemCount = localDTS.Tables("norPericolo").Rows.Count + localDTS.Tables("norCartello").Rows.Count
                    ItemCurrent = 0
                    Dim iRes As Integer = 0

                    Using localCEM As New cemfuDataSet

                        Using ada As New StatisticheTableAdapter
                            ' Statistiche must be filled before the loops, because priImportRow
                            ' looks up existing statistics rows by GUID there.
                            ada.Fill(localCEM.Statistiche)
                        End Using

                        Using ada As New norPericoloTableAdapter
                            ' Filling the local table lets Rows.Find in priImportRow detect
                            ' elements that already exist. That lookup relies on the table's
                            ' primary key.
                            ada.Fill(localCEM.norPericolo)
                        End Using

                        Dim datRows() As DataRow = Nothing

                        ' Only EN rows are imported, and sorting by NodoSX fixes the order in
                        ' which they are added.
                        datRows = localDTS.Tables("norPericolo").Select(" Localizzazione = 'EN' ", " NodoSX ASC ")

                        For Each r In datRows

                            ' Salvo il pericolo
                            If priImportRow(r, localCEM.norPericolo) Then
                                ItemCurrent += 1
                            End If

                        Next

                        Using ada As New norCartelloTableAdapter
                            ada.Fill(localCEM.norCartello)
                        End Using

                        datRows = localDTS.Tables("norCartello").Select(" Localizzazione = 'EN' ", " NodoSX ASC ")

                        For Each r In datRows

                            ' Salvo il cartello
                            If priImportRow(r, localCEM.norCartello) Then
                                ItemCurrent += 1
                            End If

                        Next

                        Using ada As New StatisticheTableAdapter
                            ' Statistiche is saved before the element tables, so the statistics
                            ' rows created during the import are already stored.
                            iRes = ada.Update(localCEM.Statistiche)
                        End Using

                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                            "Salvati {0} record sulla tabella 'Statistiche'", iRes.ToString)

                        Using ada As New norPericoloTableAdapter
                            ' Only EN rows in the Added or ModifiedCurrent state are sent, so
                            ' other local rows are not written. The filter is applied to current
                            ' values.
                            iRes = ada.Update(CType(localCEM.norPericolo, DataTable).Select(" Localizzazione = 'EN' ", String.Empty, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                        End Using

                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                "Salvati {0} record sulla tabella 'norPericolo'", CStr(iRes))

                        Using ada As New norCartelloTableAdapter
                            iRes = ada.Update(CType(localCEM.norCartello, DataTable).Select(" Localizzazione = 'EN' ", String.Empty, DataViewRowState.ModifiedCurrent Or DataViewRowState.Added))
                        End Using

                        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info,
                                "Salvati {0} record sulla tabella 'norCartello'", CStr(iRes))

                        ' True even when every row was already present and nothing was imported.
                        bFix = True

                    End Using

                End If

            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End Try

        Return bFix

    End Function

#Region "Utilita'"

    ''' <summary>
    ''' Copies one external row into tableCEM only when no row with the same GUID exists, and
    ''' returns True only for an actual insertion. Any exception is logged and returns False, so the
    ''' caller skips that row and continues with the next.
    ''' </summary>
    Private Function priImportRow(ByRef rowEXT As DataRow, ByRef tableCEM As DataTable) As Boolean

        Dim bImport As Boolean = False

        Try
            If Not rowEXT Is Nothing AndAlso
                Not tableCEM Is Nothing Then

                ' GUID text that is not a valid GUID throws here. The exception is caught below,
                ' and the row counts as not imported.
                Dim idELM As Guid = New Guid(rowEXT("GUID").ToString)
                Dim sELM As String = String.Empty

                ' The label is used only in log messages: CI when that column exists and is not
                ' null, otherwise the GUID text.
                If rowEXT.Table.Columns.Contains("CI") AndAlso Not rowEXT.IsNull("CI") Then

                    sELM = rowEXT("CI").ToString

                Else

                    sELM = idELM.ToString

                End If

                Dim tgtRow As DataRow = tableCEM.Rows.Find(idELM)

                If tgtRow Is Nothing Then

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' non trovato! Lo importo sul database... ", tableCEM.TableName, sELM)

                    ' Non trovato il record sulla tabella CEM -> Inserisco una nuova entita riga
                    Dim iValColCnt As Integer = 0

                    tgtRow = tableCEM.NewRow

                    ' Copies only non-null source values whose column name also exists in the
                    ' target. Other target columns keep the defaults from NewRow. iValColCnt is
                    ' logged against the source column count, for example 12 of 15.
                    For Each clCol As DataColumn In rowEXT.Table.Columns

                        If Not rowEXT.IsNull(clCol) AndAlso
                            tableCEM.Columns.Contains(clCol.ColumnName) Then

                            tgtRow(clCol.ColumnName) = rowEXT(clCol)
                            iValColCnt += 1

                        End If

                    Next

                    ' Statistiche: in questa procedura NON tengo conto degli id degli utenti dell'installazione di provenienza.
                    Dim localDS As cemfuDataSet = CType(tableCEM.DataSet, cemfuDataSet)
                    ' Statistics share the element's GUID. An existing statistics row gets new
                    ' modification data, but its counters are not changed.
                    Dim localStsRow As cemfuDataSet.StatisticheRow = localDS.Statistiche.FindByGUID(idELM)

                    ' A new statistics row starts with 1 import, 1 modification and 0 exports,
                    ' stamped with the current time.
                    If localStsRow Is Nothing Then

                        localStsRow = localDS.Statistiche.NewStatisticheRow
                        localStsRow.ContatoreEsportazioni = 0
                        localStsRow.ContatoreImportazioni = 1
                        localStsRow.ContatoreModifiche = 1
                        localStsRow.GUID = idELM
                        localStsRow.Tabella = tableCEM.TableName
                        localStsRow.UtenteCreazioneCI = "JallavikMacchine430"
                        localStsRow.UtenteModificaCI = "JallavikMacchine430"
                        localStsRow.dtCreazione = Now
                        localStsRow.dtModifica = Now

                        localDS.Statistiche.AddStatisticheRow(localStsRow)

                    Else

                        localStsRow.UtenteModificaCI = "JallavikMacchine430"
                        localStsRow.dtModifica = Now

                    End If

                    ' The element row is added after the statistics step, so a failure there
                    ' leaves the element table unchanged.
                    tableCEM.Rows.Add(tgtRow)

                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, " ... importati {0} campi su {1}", CStr(iValColCnt), CStr(rowEXT.Table.Columns.Count))

                    ' Elemento importato
                    bImport = True

                Else

                    ' Existing rows are never overwritten, so running the patch again adds
                    ' nothing.
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Elemento '{0} {1}' gia' presente, non lo importo sul database... ", tableCEM.TableName, sELM)

                End If

            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            bImport = False

        End Try

        Return bImport

    End Function

#End Region

#End Region

End Class
