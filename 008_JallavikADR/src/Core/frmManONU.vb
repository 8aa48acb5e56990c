' Windows form for editing the ONU table and its companion Safety and Security tables, all held in
' the dsADR dataset and shown through bsONU and the grdONU grid. buLoad_Click loads the data. The
' user changes it through the property form, the delete button or the grid, and Salva writes it
' back by running one save routine per table. Each save routine stamps changed rows with
' LAST_REVISION, appends before/after values to a tab-separated log beside the executable, then
' sends the rows through a typed table adapter. A second path reloads the tables and copies them
' into new SQLite files, creating the SQLite types by reflection. Reports go through one lazily
' created report manager, and FormClosing will not close silently while changes are pending.
Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.App

Namespace Core
Public Class frmManONU

    '== PROPERTIES, COSTANTS, FIELDS & METHODS
#Region "Properties, Costants, Fields & Methods"

    ''' <summary>
    ''' Shared by PrintPreview, PrintMe and ExportMe. Whichever runs first creates it with the key
    ''' "ONU" and the current localisation, and later calls reuse the same instance. Parameters set
    ''' by one call therefore stay in place for the next unless they are overwritten.
    ''' </summary>
    Protected rptManager As absReportMan

    ''' <summary>Numero di revisione al quale salvare tutto</summary>
    Private Const LAST_REVISION As Integer = 20

    ''' <summary>Form per la gestione delle proprietà</summary>
    Private frmPro As frmProONU = Nothing

    ''' <summary>Mostra il form delle proprietà per le modifiche</summary>
    Public Sub Proprieta()

        ' Crea o fai solo il refresh
        If frmPro Is Nothing Then
            ' The property form is built once and kept in frmPro, so later calls reuse the same
            ' window. EditDetails gets the binding source and works on its current row, which is
            ' why buAdd_Click calls AddNew before coming here.
            frmPro = New frmProONU
        End If

        ' Controlla che ci siano gli elementi necessari
        If Not frmPro.EditDetails(bsONU, Me) Then
            ' A False result means EditDetails did not complete on the current row; the reasons
            ' wait in the application's event manager until Display shows them.
            BaseApp.Current.EventMan.Display()
        End If

        Exit Sub
    End Sub

    ''' <summary>Salva la tabella ONU</summary>
    Public Sub Salva()

        ' Piazza il tutto nell'output
        Dim sPrinter As String = priLogTimer() & " L'utente ha premuto 'Salva'"
        ' Kept as a constant False so every save below really writes; with True the routines would
        ' log and report zero rows without calling the adapters. sPrinter opens all three log
        ' blocks. priLogTimer yields ###, ###, the current time, ### as tab-separated fields, so
        ' these marker lines stand out among the row lines of the same file.
        Const boEmulate As Boolean = False

        ' Salva il BS
        bsONU.EndEdit()

        ' =====================================================================
        ' TABELLA ONU
        ' =====================================================================

        ' Prova a salvare
        If priSaveONU(sPrinter, boEmulate) Then
            ' Reached only when the save ended with zero or more rows written. AcceptChanges then
            ' marks the table's rows unchanged, so FormClosing and the next Salva no longer see
            ' them as pending. The EndEdit above must come first: an edit still open in the grid
            ' is not yet in its row, and the changed-row selection in priSaveONU would miss it.
            dsADR.ONU.AcceptChanges()
        Else
            ' On failure the rows keep their Added or Modified state so a later Salva retries
            ' them. Display shows the event queued by priSaveONU, and the method still goes on to
            ' Safety and Security, which are saved independently.
            BaseApp.Current.EventMan.Display()
        End If

        ' =====================================================================
        ' TABELLA SAFETY
        ' =====================================================================

        ' Prova a salvare
        If priSaveSaf(sPrinter, boEmulate) Then
            ' AcceptChanges here also removes rows marked Deleted from the Safety table, now that
            ' the adapter has sent their deletes.
            dsADR.Safety.AcceptChanges()
        Else
            ' A Safety failure leaves the ONU rows just written in place, since each table goes
            ' through its own adapter call.
            BaseApp.Current.EventMan.Display()
        End If

        ' =====================================================================
        ' TABELLA SECURITY
        ' =====================================================================

        ' Prova a salvare
        If priSaveSec(sPrinter, boEmulate) Then
            ' As with Safety, deleted Security rows leave the table only after their deletes were
            ' sent without error.
            dsADR.Security.AcceptChanges()
        Else
            ' The pending Security rows stay unaccepted, which is what FormClosing's GetChanges
            ' check later detects.
            BaseApp.Current.EventMan.Display()
        End If

        Exit Sub
    End Sub

    ''' <summary>Aggiorna il riepilogo</summary>
    Public Sub AggiornaRiepilogo()

        ' Nothing is filled while the summary panel is collapsed or no row is current. Expanding
        ' the panel with buRiepilogo does not call this method, so the summary catches up on the
        ' next selection change in grdONU.
        If Me.panMain.Panel2Collapsed OrElse bsONU.Current Is Nothing Then
            Exit Sub
        End If

        ' Prendi la riga corrente
        Dim rowW As adrfuDataSet.ONURow = CType(CType(bsONU.Current, DataRowView).Row, adrfuDataSet.ONURow)
        ' The BindingSource's Current item is a DataRowView over the filtered, sorted view, and
        ' its Row is the typed ONURow. Each read below is guarded by the matching Is...Null
        ' helper, because a typed property getter throws StrongTypingException on a DBNull column.
        With uInfo

            ' Blocca!
            .SuspendUpdate = True

            ' Modo visualizzazione
            .BoxRifiuto = False
            ' These two flags are set on every refresh, so the control's box layout never depends
            ' on the row shown.
            .BoxMateria = True

            ' ONU
            If Not rowW.IsONUNull Then
                ' SuspendUpdate was raised just above and stays up until the last field is set, so
                ' the control is not refreshed after each of the ten assignments. Every null
                ' column is replaced with String.Empty, so a value from the previously selected
                ' row never stays visible.
                .ONU = rowW.ONU
            Else
                .ONU = String.Empty
            End If

            ' Classe
            If Not rowW.IsClasseNull Then
                .Classe = rowW.Classe
            Else
                .Classe = String.Empty
            End If

            ' Denominazione
            If Not rowW.IsONUDSNull Then
                ' Only the name is upper-cased, using the invariant culture so the result does not
                ' depend on the user's locale; the row itself keeps its original case.
                .ONUDS = rowW.ONUDS.ToUpperInvariant
            Else
                .ONUDS = String.Empty
            End If

            ' Codice di classificazione
            If Not rowW.IsCodiceClassificazioneNull Then
                .CodiceClassificazione = rowW.CodiceClassificazione
            Else
                .CodiceClassificazione = String.Empty
            End If

            ' GI
            If Not rowW.IsGINull Then
                .GI = rowW.GI
            Else
                .GI = String.Empty
            End If

            ' Disposizioni speciali
            If Not rowW.IsDisposizioniSpecialiNull Then
                .DisposizioniSpeciali = rowW.DisposizioniSpeciali
            Else
                .DisposizioniSpeciali = String.Empty
            End If

            ' Quantità limitate
            If Not rowW.IsQTALimitateNull Then
                .QtaLimitate = rowW.QTALimitate
            Else
                .QtaLimitate = String.Empty
            End If

            ' Quantità esenti
            If Not rowW.IsQTAEsentiNull Then
                .QtaEsenti = rowW.QTAEsenti
            Else
                .QtaEsenti = String.Empty
            End If

            ' Codice restrizione galleria
            If Not rowW.IsCodiceRestrizioneGalleriaNull Then
                .CodiceRestrizioneGalleria = rowW.CodiceRestrizioneGalleria
            Else
                .CodiceRestrizioneGalleria = String.Empty
            End If

            ' KEMLER
            If Not rowW.IsKemlerNull Then
                .Kemler = rowW.Kemler
            Else
                .Kemler = String.Empty
            End If

            ' Sblocca!
            .SuspendUpdate = False
        End With
    End Sub

    ''' <summary>Salva la tabella ONU</summary>
    Private Function priSaveONU(ByVal sTestoIniziale As String, ByVal boEmulate As Boolean) As Boolean

        ' Ritorno
        Dim boState As Boolean = False
        ' Same pattern as priSaveSaf and priSaveSec: select changed rows, stamp and log each one,
        ' write them, then append a summary line. The result is True when nStateRows ends at zero
        ' or more, and False only when the Catch sets it to -1.
        Dim arrTmp() As adrfuDataSet.ONURow = Nothing
        ' 1000 is only the initial capacity; the builder grows as row logs are added. The caller's
        ' header line comes first, followed by two lines per row from priRowChangeLogger.
        Dim sbOutput As New StringBuilder(sTestoIniziale, 1000)
        sbOutput.AppendLine()
        ' -1 stands for failure in the Finally; every branch that completes overwrites it with 0
        ' or with the adapter's count.
        Dim nStateRows As Integer = -1

        Try

            ' Filtro comandi
            Const enumFiltro As DataViewRowState = DataViewRowState.Added Or _
                                                   DataViewRowState.ModifiedCurrent

            ' Seleziona tutte le righe che hanno subito modifiche
            arrTmp = CType(dsADR.ONU.Select(Nothing, Nothing, enumFiltro), adrfuDataSet.ONURow())

            ' Hai trovato qualcosa?
            If Not (arrTmp Is Nothing) AndAlso CInt(arrTmp.Length) > 0 Then
                ' ONU selects only Added and ModifiedCurrent rows, because buDel_Click removes a
                ' row by setting Stato to DEL, leaving it Modified, so a removed ONU row reaches
                ' the database as an update. Each row gets IDRevisione = LAST_REVISION before
                ' logging. For example, a row read with 19 logs 19 on line (1) and 20 on line (2),
                ' plus the trailing 1 flag.
                For Ciclo As Integer = 0 To arrTmp.Length - 1

                    ' Metti l'ultima revisione
                    arrTmp(Ciclo).IDRevisione = LAST_REVISION

                    ' Salva la riga
                    priRowChangeLogger(arrTmp(Ciclo), sbOutput)
                Next

                ' Richiesta di emulazione?
                If boEmulate = False Then

                    ' Salva le righe solo se NON siamo in emulazione
                    Using taONU As New adrfuDataSetTableAdapters.ONUTableAdapter()
                        ' Update issues an INSERT or UPDATE per row according to its RowState and
                        ' returns the affected count. For example, 3 added and 2 edited rows give
                        ' 5. That number goes into the log line and, being non-negative, makes the
                        ' method return True.
                        nStateRows = taONU.Update(arrTmp)
                    End Using
                Else

                    ' "Finto" aggiornamento
                    nStateRows = 0
                End If

                ' Comunica il numero degli elementi salvati
                sbOutput.AppendLine(priLogTimer() & " Salvate " & nStateRows & " righe su tabella ONU")
            Else

                ' Non c'è niente da aggiornare
                nStateRows = 0

                ' Comunica il numero degli elementi salvati
                sbOutput.AppendLine(priLogTimer() & " La tabella ONU non ha subito modifiche")
            End If
        Catch ex As System.Exception

            ' Stampa su log
            BaseApp.Current.GlobalLogger.Append(ex)

            ' Cosa è successo?
            sbOutput.AppendLine(priLogTimer() & ex.Message)
            ' Exceptions from Select, the row logger or Update land here. The message goes into
            ' the same log buffer, so the CSV records the failure. -1 makes the Finally return
            ' False, leaving the rows pending for the next Salva, and the Finally still writes the
            ' log.
            nStateRows = -1

            ' In queste condizioni ho proprio finito
            BaseApp.Current.EventMan.Generate("Eccezione in fase di salvataggio della tabella ONU", ex)
        Finally

            ' Comunica lo stato finale
            boState = (nStateRows >= 0)

            ' In qualunque caso salva il log relativo
            priSaveLog(dsADR.ONU, sbOutput, "LogONU-rev" & LAST_REVISION.ToString & ".csv")
        End Try

        ' Ritorna
        Return boState
    End Function

    ''' <summary>Salva la tabella Safety</summary>
    Private Function priSaveSaf(ByVal sTestoIniziale As String, ByVal boEmulate As Boolean) As Boolean

        ' Ritorno
        Dim boState As Boolean = False
        ' Unlike ONU, Safety rows are really deleted, so the filter below also takes Deleted rows,
        ' and the adapter sends them as DELETE statements.
        Dim arrTmp() As adrfuDataSet.SafetyRow = Nothing
        Dim sbOutput As New StringBuilder(sTestoIniziale, 1000)
        sbOutput.AppendLine()
        Dim nStateRows As Integer = -1

        Try

            ' Filtro comandi
            Const enumFiltro As DataViewRowState = DataViewRowState.Added Or _
                                                   DataViewRowState.Deleted Or _
                                                   DataViewRowState.ModifiedCurrent

            ' Seleziona tutte le righe che hanno subito modifiche
            arrTmp = CType(dsADR.Safety.Select(Nothing, Nothing, enumFiltro), adrfuDataSet.SafetyRow())

            ' Hai trovato qualcosa?
            If Not (arrTmp Is Nothing) AndAlso CInt(arrTmp.Length) > 0 Then
                ' A Deleted row has no current version, and assigning to it throws
                ' DeletedRowInaccessibleException, so only the other rows get the revision stamp.
                ' Deleted rows are still logged, with <delete!> as every current value.
                For Ciclo As Integer = 0 To arrTmp.Length - 1

                    ' Metti l'ultima revisione
                    If arrTmp(Ciclo).RowState <> DataRowState.Deleted Then arrTmp(Ciclo).IDRevisione = LAST_REVISION

                    ' Salva la riga
                    priRowChangeLogger(arrTmp(Ciclo), sbOutput)
                Next

                ' Richiesta di emulazione?
                If boEmulate = False Then

                    ' Salva le righe solo se NON siamo in emulazione
                    Using taES As New adrfuDataSetTableAdapters.SafetyTableAdapter
                        ' One Update call sends inserts, updates and deletes together, and the
                        ' count includes deletes. For example, 1 added, 1 changed and 2 deleted
                        ' rows give 4.
                        nStateRows = taES.Update(arrTmp)
                    End Using

                Else

                    ' "Finto" aggiornamento
                    nStateRows = 0
                End If

                ' Comunica il numero degli elementi salvati
                sbOutput.AppendLine(priLogTimer() & " Salvate " & nStateRows & " righe su tabella Safety")
            Else

                ' Non c'è niente da aggiornare
                nStateRows = 0

                ' Comunica il numero degli elementi salvati
                sbOutput.AppendLine(priLogTimer() & " La tabella Safety non ha subito modifiche")
            End If
        Catch ex As System.Exception

            ' Stampa su log
            BaseApp.Current.GlobalLogger.Append(ex)

            ' Cosa è successo?
            sbOutput.AppendLine(priLogTimer() & ex.Message)
            ' Same failure path as the ONU save. The log name carries the table and the revision,
            ' for example LogSafety-rev20.csv while LAST_REVISION is 20, so each table keeps its
            ' own CSV per revision.
            nStateRows = -1

            ' In queste condizioni ho proprio finito
            BaseApp.Current.EventMan.Generate("Eccezione in fase di salvataggio della tabella Safety", ex)
        Finally

            ' Comunica lo stato finale
            boState = (nStateRows >= 0)

            ' In qualunque caso salva il log relativo
            priSaveLog(dsADR.Safety, sbOutput, "LogSafety-rev" & LAST_REVISION.ToString & ".csv")
        End Try

        ' Ritorna
        Return boState
    End Function

    ''' <summary>Salva la tabella Security</summary>
    Private Function priSaveSec(ByVal sTestoIniziale As String, ByVal boEmulate As Boolean) As Boolean

        ' Ritorno
        Dim boState As Boolean = False
        ' Mirrors priSaveSaf for the Security table, with the same three-state filter and the same
        ' handling of deleted rows.
        Dim arrTmp() As adrfuDataSet.SecurityRow = Nothing
        Dim sbOutput As New StringBuilder(sTestoIniziale, 1000)
        sbOutput.AppendLine()
        Dim nStateRows As Integer = -1

        Try

            ' Filtro comandi
            Const enumFiltro As DataViewRowState = DataViewRowState.Added Or _
                                                   DataViewRowState.Deleted Or _
                                                   DataViewRowState.ModifiedCurrent

            ' Seleziona tutte le righe che hanno subito modifiche
            arrTmp = CType(dsADR.Security.Select(Nothing, Nothing, enumFiltro), adrfuDataSet.SecurityRow())

            ' Hai trovato qualcosa?
            If Not (arrTmp Is Nothing) AndAlso CInt(arrTmp.Length) > 0 Then
                ' Deleted rows skip the stamp for the same reason as in priSaveSaf. Their log
                ' shows the original IDRevisione on line (1) against <delete!> on line (2).
                For Ciclo As Integer = 0 To arrTmp.Length - 1

                    ' Metti l'ultima revisione
                    If arrTmp(Ciclo).RowState <> DataRowState.Deleted Then arrTmp(Ciclo).IDRevisione = LAST_REVISION

                    ' Salva la riga
                    priRowChangeLogger(arrTmp(Ciclo), sbOutput)
                Next

                ' Richiesta di emulazione?
                If boEmulate = False Then

                    ' Salva le righe solo se NON siamo in emulazione
                    Using taSEC As New adrfuDataSetTableAdapters.SecurityTableAdapter
                        ' The returned count covers inserted, updated and deleted Security rows
                        ' alike.
                        nStateRows = taSEC.Update(arrTmp)
                    End Using
                Else

                    ' "Finto" aggiornamento
                    nStateRows = 0
                End If

                ' Comunica il numero degli elementi salvati
                sbOutput.AppendLine(priLogTimer() & " Salvate " & nStateRows & " righe su tabella Security")
            Else

                ' Non c'è niente da aggiornare
                nStateRows = 0

                ' Comunica il numero degli elementi salvati
                sbOutput.AppendLine(priLogTimer() & " La tabella Security non ha subito modifiche")
            End If
        Catch ex As System.Exception

            ' Stampa su log
            BaseApp.Current.GlobalLogger.Append(ex)

            ' Cosa è successo?
            sbOutput.AppendLine(priLogTimer() & ex.Message)
            ' Returning False makes Salva show the queued event and leave Security's changes
            ' pending, where FormClosing's GetChanges check finds them.
            nStateRows = -1

            ' In queste condizioni ho proprio finito
            BaseApp.Current.EventMan.Generate("Eccezione in fase di salvataggio della tabella Security", ex)
        Finally

            ' Comunica lo stato finale
            boState = (nStateRows >= 0)

            ' In qualunque caso salva il log relativo
            priSaveLog(dsADR.Security, sbOutput, "LogSecurity-rev" & LAST_REVISION.ToString & ".csv")
        End Try

        ' Ritorna
        Return boState
    End Function

    ''' <summary>Salva i log dei cambiamenti</summary>
    Private Sub priRowChangeLogger(ByRef row As DataRow, ByRef sb As System.Text.StringBuilder)

        ' Colonna
        Const enuOriginalColumn As DataRowVersion = DataRowVersion.Original

        ' Personalizza
        Dim sbLine1 As String = "(1) Originale"
        ' Each changed DataRow yields two lines: (1) with original values and (2) with current
        ' ones, every value preceded by a tab. With the header from priSaveLog they line up as
        ' columns, and the label sits under the RowState heading.
        Dim sbLine2 As String = "(2) Corrente"
        ' Becomes True only when the IDRevisione text differs between the two versions. It then
        ' adds a last field under the syscsvChanged heading.
        Dim boIsRevisioned As Boolean = False

        ' Cicla sulle colonne
        For Each datacol As DataColumn In row.Table.Columns
            ' <null> stays in place when the column is DBNull in that version.
            Dim sbOrig As String = "<null>"
            Dim sbNew As String = "<null>"

            ' Leggi i valori
            If row.RowState <> DataRowState.Deleted Then
                ' A Deleted row has no current version, and reading row(datacol) would throw, so
                ' every current field shows <delete!> instead.
                If Not row.IsNull(datacol) Then
                    sbNew = row(datacol).ToString
                End If
            Else
                sbNew = "<delete!>"
            End If

            If row.RowState <> DataRowState.Added Then
                ' An Added row has no original version, so its original side is <added!>. That
                ' text never equals a real value, so every column of a new row is printed in full.
                If Not row.IsNull(datacol, enuOriginalColumn) Then
                    sbOrig = row(datacol, enuOriginalColumn).ToString
                End If
            Else
                sbOrig = "<added!>"
            End If

            ' Occhio ai vuoti
            If String.IsNullOrEmpty(sbNew) Then sbNew = "<empty>"
            ' Empty strings get a visible marker, so a blank value is not confused with an
            ' unchanged column shown as =, and <null> stays distinct from <empty>.
            If String.IsNullOrEmpty(sbOrig) Then sbOrig = "<empty>"

            ' Colonne chiave o modifiche
            If datacol.ColumnName = "ID" Or datacol.ColumnName = "ONU" Then
                ' ID, and ONU in the ONU table, are printed on both lines even when unchanged, so
                ' each pair can be matched to its record. Safety and Security have no ONU column,
                ' so only ID is forced there.
                sbLine1 &= vbTab & " " & sbOrig & " "
                sbLine2 &= vbTab & " " & sbNew & " "
            Else

                ' Le colonne chiave sono sempre valorizzate
                If sbNew = sbOrig Then
                    ' Unchanged columns print = on both lines. For example, Classe 3 in both
                    ' versions shows =, while 3 changed to 2 prints 3 on line (1) and 2 on line
                    ' (2). The comparison is on ToString text, so values that format alike count
                    ' as equal.
                    sbLine1 &= "" & vbTab & " = "
                    sbLine2 &= "" & vbTab & " = "
                Else
                    sbLine1 &= vbTab & " " & sbOrig & " "
                    sbLine2 &= vbTab & " " & sbNew & " "
                End If
            End If

            ' Ho avuto modifiche alla revisione?
            If datacol.ColumnName = "IDRevisione" Then
                ' The comparison happens after placeholder substitution. An added row (<added!>
                ' against a number) and a deleted row (a number against <delete!>) therefore both
                ' count as revisioned.
                boIsRevisioned = sbOrig <> sbNew
            End If
        Next

        ' Chiudi la carrozzella
        If boIsRevisioned Then
            ' The flag goes only on line (2), so line (1) has one field fewer.
            sbLine2 &= vbTab & "1"
        End If

        ' Finito
        sb.AppendLine(sbLine1)
        ' Both lines end with a line break, so the buffer stays one record per line when
        ' priSaveLog appends it.
        sb.AppendLine(sbLine2)
    End Sub

    ''' <summary>Salva l'output di log</summary>
    Private Function priSaveLog(ByRef table As DataTable, ByRef sb As System.Text.StringBuilder, ByVal sNomeFile As String) As Boolean

        ' Protetto
        Try

            ' Salva sulla cartella di installazione
            sNomeFile = My.Application.Info.DirectoryPath & "\" & sNomeFile

            ' The file lives in the program's own directory. The header is written only when the
            ' file does not exist yet, and later saves append below it, so the header lists the
            ' columns as they were at the first run. For the ONU table it reads RowState, the
            ' table's columns in order, then syscsvChanged.
            Dim sHeader As String = String.Empty

            ' Non esiste? Crealo!
            If Not IO.File.Exists(sNomeFile) Then

                ' Scrivi il lock
                sHeader = "RowState"

                ' Dispone i nomi colonna
                For Each datacol As DataColumn In table.Columns
                    sHeader &= vbTab & datacol.ColumnName
                Next

                ' Aggiungi la testata
                sHeader &= vbTab & "syscsvChanged"
            End If

            ' Log di modifica campi
            Using swWork As New IO.StreamWriter(sNomeFile, True)
                ' The writer opens in append mode, so each save adds its block; only the first
                ' write puts the header before it.
                If Not String.IsNullOrEmpty(sHeader) Then
                    swWork.WriteLine(sHeader)
                End If
                swWork.Write(sb.ToString)
                swWork.Close()
            End Using
        Catch ex As Exception
            ' A failed log write does not fail the save. The caller's result was already computed
            ' in its Finally before this call, and the error is only logged and shown in a message
            ' box.
            BaseApp.Current.GlobalLogger.Append(ex)
            MsgBox(String.Format("Impossibile salvare il file di log: {0}{1}{2}", sNomeFile, Environment.NewLine, ex.ToString), MsgBoxStyle.Information, "Log non salvato")
        End Try
    End Function

    ''' <summary>Timer di log</summary>
    Private Function priLogTimer() As String

        ' Restituisci il timer
        Return "###" & vbTab & "###" & vbTab & Now.ToString & vbTab & "###" & vbTab
    End Function

    ''' <summary>Attiva un oggetto dalle DLL SQLite</summary>
    Private Function priSQLiteActivateObject(ByVal sType As String, ByVal ParamArray args() As Object) As Object

        ' L'oggetto
        Dim tpType As Type = Nothing
        ' Types from System.Data.SQLite are looked up by simple name, case-insensitively, and
        ' cached in SQLiteTypes under the lower-cased name. The assembly file is loaded and
        ' scanned only on a cache miss, so the first request for SQLiteCommand walks all its types
        ' and later ones hit the dictionary.
        If Not SQLiteTypes.ContainsKey(sType.ToLowerInvariant) Then
            ' LoadFile requires an absolute path, hence the application directory; GetTypes
            ' returns every type in that assembly.
            Dim arrTypes As Type() = Reflection.Assembly.LoadFile(My.Application.Info.DirectoryPath & "\System.Data.SQLite.dll").GetTypes

            ' Ciclatina tutto, fino agli spaghetti
            For Ciclo As Integer = 0 To arrTypes.Length - 1

                ' Trovato?
                If arrTypes(Ciclo).Name.ToLowerInvariant = sType.ToLowerInvariant Then

                    ' Salva
                    tpType = arrTypes(Ciclo)

                    ' Alla velocità della luce
                    SQLiteTypes.Add(sType.ToLowerInvariant, tpType)
                    ' The first matching type is cached. If none matches, tpType stays Nothing and
                    ' CreateInstance below throws, so callers must pass a name that exists, such
                    ' as SQLiteConnection, SQLiteCommand or SQLiteParameter. CreateInstance picks
                    ' the constructor that fits the runtime types of args, for example a string
                    ' and a connection for SQLiteCommand.
                    Exit For
                End If
            Next
        Else

            ' Dalla cache
            tpType = SQLiteTypes(sType.ToLowerInvariant)
        End If

        ' Ritorna con l'oggetto
        Return Activator.CreateInstance(tpType, args)
    End Function

    ''' <summary>Crea un parametro per il DB settandolo a DBNull.Value o meno</summary>
    Private Function priSQLiteCreatePara(ByVal sColumnName As String, ByVal row As DataRow) As Common.DbParameter

        ' Prepara
        Dim outPara As Common.DbParameter = Nothing

        ' A DBNull column becomes a parameter holding DBNull.Value, otherwise the row's value is
        ' used. The parameter takes the column's name, the same name written after @ in the INSERT
        ' statements.
        If row.IsNull(sColumnName) Then
            outPara = priSQLiteActivateObject("SQLiteParameter", sColumnName, System.DBNull.Value)
        Else
            outPara = priSQLiteActivateObject("SQLiteParameter", sColumnName, row(sColumnName))
        End If

        ' Fatto
        Return outPara
    End Function

    ''' <summary>Crea un parametro per il DB settandolo a DBNull.Value o meno</summary>
    Private Function priSQLiteCreatePara(ByVal sColumnName As String, ByVal sValue As String) As Common.DbParameter

        ' Overload for values that are not read straight from a row, used for Etichetta's Nome
        ' after removing .bmp.
        Return priSQLiteActivateObject("SQLiteParameter", sColumnName, sValue)
    End Function

    ''' <summary>Crea il DB SQLite</summary>
    Private Function priSQLiteCreateDB(ByVal cnn As System.Data.Common.DbConnection) As Boolean

        ' Ritorno
        Dim boReturn As Boolean = True

        ' 11 is only the starting capacity; the list grows to hold every statement below. The
        ' statements run in insertion order, so each CREATE INDEX follows the table it indexes.
        Dim liCommands As New List(Of String)(11)

        ' Tabella adrClasse
        liCommands.Add(<![CDATA[CREATE TABLE "adrClasse" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)
        ' Lookup tables share the layout ID, CI, DS, Description; the three filled by the export
        ' get an index on CI.
        liCommands.Add(<![CDATA[CREATE INDEX "index_classe_ci" ON "adrClasse" ("CI" ASC)]]>.Value)

        ' Tabella adrKemler
        liCommands.Add(<![CDATA[CREATE TABLE "adrKemler" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)
        liCommands.Add(<![CDATA[CREATE INDEX "index_kemler_ci" ON "adrKemler" ("CI" ASC)]]>.Value)

        ' Tabella Etichetta
        liCommands.Add(<![CDATA[CREATE TABLE "Etichetta" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "Nome" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)
        liCommands.Add(<![CDATA[CREATE INDEX "index_etichetta_ci" ON "Etichetta" ("CI" ASC)]]>.Value)

        ' Tabella ONU
        liCommands.Add(<![CDATA[CREATE TABLE "ONU" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "ONU" TEXT NOT NULL , "ONUDS" TEXT NOT NULL , "Classe" TEXT, "CodiceClassificazione" TEXT, "GI" TEXT, "Kemler" TEXT, "Etichetta1" TEXT, "Etichetta2" TEXT, "Etichetta3" TEXT, "Etichetta4" TEXT, "DisposizioniSpeciali" TEXT, "QTALimitate" TEXT, "QTAEsenti" TEXT, "ImballaggioIstruzioni" TEXT, "ImballaggioDisposizioniSpeciali" TEXT, "ImballaggioDisposizioniInComune" TEXT, "CisterneIstruzioni" TEXT, "CisterneDisposizioniSpeciali" TEXT, "CisterneADRCodice" TEXT, "CisterneADRDisposizioniSpeciali" TEXT, "VeicoliTrasportoInCisterna" TEXT, "CT" INTEGER, "CodiceRestrizioneGalleria" TEXT, "DisposizioniSpecialiColli" TEXT, "DisposizioniSpecialiRinfusa" TEXT, "DisposizioniSpecialiCaricoScarico" TEXT, "DisposizioniSpecialiEsercizio" TEXT, "Coefficiente" TEXT, "QTAMax" TEXT, "Divieto" INTEGER, "Description" TEXT, "IDRevisione" INTEGER)]]>.Value)
        ' ONU gets two secondary indexes, on ONUDS and Description; ID is already the primary key.
        liCommands.Add(<![CDATA[CREATE INDEX "index_ONUDS" ON "ONU" ("ONUDS" ASC)]]>.Value)
        liCommands.Add(<![CDATA[CREATE INDEX "index_description" ON "ONU" ("Description" ASC)]]>.Value)

        ' Tabella Safety
        liCommands.Add(<![CDATA[CREATE TABLE "Safety" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "IndiceKS" NUMERIC, "Area1" INTEGER, "Area2" INTEGER, "Area3" INTEGER, "Area4" INTEGER, "Area5" INTEGER, "IDRevisione" INTEGER)]]>.Value)

        ' Tabella Security
        liCommands.Add(<![CDATA[CREATE TABLE "Security" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "flCisterna" BOOL NOT NULL , "Valore1" TEXT, "flColli" BOOL NOT NULL , "Valore2" TEXT, "flRinfusa" BOOL NOT NULL , "Valore3" TEXT, "IDRevisione" INTEGER)]]>.Value)

        ' FTS4 -> Create
        liCommands.Add(<![CDATA[CREATE VIRTUAL TABLE "ONUfts" USING fts4 ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "ONU" TEXT NOT NULL , "ONUDS" TEXT NOT NULL , "Classe" TEXT, "CodiceClassificazione" TEXT, "GI" TEXT, "Kemler" TEXT, "Etichetta1" TEXT, "Etichetta2" TEXT, "Etichetta3" TEXT, "Etichetta4" TEXT, "DisposizioniSpeciali" TEXT, "QTALimitate" TEXT, "QTAEsenti" TEXT, "ImballaggioIstruzioni" TEXT, "ImballaggioDisposizioniSpeciali" TEXT, "ImballaggioDisposizioniInComune" TEXT, "CisterneIstruzioni" TEXT, "CisterneDisposizioniSpeciali" TEXT, "CisterneADRCodice" TEXT, "CisterneADRDisposizioniSpeciali" TEXT, "VeicoliTrasportoInCisterna" TEXT, "CT" INTEGER, "CodiceRestrizioneGalleria" TEXT, "DisposizioniSpecialiColli" TEXT, "DisposizioniSpecialiRinfusa" TEXT, "DisposizioniSpecialiCaricoScarico" TEXT, "DisposizioniSpecialiEsercizio" TEXT, "Coefficiente" TEXT, "QTAMax" TEXT, "Divieto" INTEGER, "Description" TEXT, "IDRevisione" INTEGER)]]>.Value)

        ' Locale: adrCisterneADRCodice
        liCommands.Add(<![CDATA[CREATE TABLE "adrCisterneADRCodice" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrCisterneADRDisposizioniSpeciali
        liCommands.Add(<![CDATA[CREATE TABLE "adrCisterneADRDisposizioniSpeciali" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrCisterneDisposizioniSpeciali
        liCommands.Add(<![CDATA[CREATE TABLE "adrCisterneDisposizioniSpeciali" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrCisterneIstruzioni
        liCommands.Add(<![CDATA[CREATE TABLE "adrCisterneIstruzioni" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrCodiceClassificazione
        liCommands.Add(<![CDATA[CREATE TABLE "adrCodiceClassificazione" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrCodiceRestrizioneGalleria
        liCommands.Add(<![CDATA[CREATE TABLE "adrCodiceRestrizioneGalleria" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrDisposizioniSpeciali
        liCommands.Add(<![CDATA[CREATE TABLE "adrDisposizioniSpeciali" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrDisposizioniSpecialiCaricoScarico
        liCommands.Add(<![CDATA[CREATE TABLE "adrDisposizioniSpecialiCaricoScarico" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrDisposizioniSpecialiColli
        liCommands.Add(<![CDATA[CREATE TABLE "adrDisposizioniSpecialiColli" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrDisposizioniSpecialiEsercizio
        liCommands.Add(<![CDATA[CREATE TABLE "adrDisposizioniSpecialiEsercizio" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrDisposizioniSpecialiRinfusa
        liCommands.Add(<![CDATA[CREATE TABLE "adrDisposizioniSpecialiRinfusa" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrImballaggioDisposizioniInComune
        liCommands.Add(<![CDATA[CREATE TABLE "adrImballaggioDisposizioniInComune" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrImballaggioDisposizioniSpeciali
        liCommands.Add(<![CDATA[CREATE TABLE "adrImballaggioDisposizioniSpeciali" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrImballaggioIstruzioni
        liCommands.Add(<![CDATA[CREATE TABLE "adrImballaggioIstruzioni" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrQTAEsenti
        liCommands.Add(<![CDATA[CREATE TABLE "adrQTAEsenti" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrQTALimitate
        liCommands.Add(<![CDATA[CREATE TABLE "adrQTALimitate" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Locale: adrVeicoliTrasportoInCisterna
        liCommands.Add(<![CDATA[CREATE TABLE "adrVeicoliTrasportoInCisterna" ("ID" INTEGER PRIMARY KEY  NOT NULL  UNIQUE , "CI" TEXT, "DS" TEXT, "Description" TEXT)]]>.Value)

        ' Dimessioni dell'apparato

        For Each cmdTmp As String In liCommands

            ' Create
            Using cmdBuilder As System.Data.Common.DbCommand = priSQLiteActivateObject("SQLiteCommand", cmdTmp, cnn)
            ' Each statement runs in its own command. The target file must not already contain
            ' these tables, because a plain CREATE on an existing table raises an error that
            ' leaves this method and reaches the caller's Finally. When every statement runs, the
            ' method returns True.
            cmdBuilder.ExecuteNonQuery()
            ' Lets the form repaint and process queued messages between statements, since the
            ' whole export runs on the UI thread.
            Application.DoEvents()
            End Using
        Next

        ' Ritorna
        Return boReturn
    End Function

    ''' <summary>Esporta il DB in SQLite</summary>
    Private Function priSQLiteExportDB(ByVal sFileName As String, ByVal boDemo As Boolean) As Boolean

        ' Ritorno
        Dim boReturn As Boolean = True

        ' Lista demo
        Dim liIDs As New List(Of Integer)(New Integer() _
            {
                 769, 770, 816, 817, 818, _
                 819, 820, 916, 917, 918, _
                1054, 1055, 1056, 1057, 1058, _
                1059, 1060, 1061, 1062, 1063, _
                1064, 1065, 1106, 1107, 1108, _
                1109, 1110, 1111, 1113, 1114, _
                1116, 1419, 1557, 1772, 1773, _
                1774, 1775, 1776, 1777, 1778, _
                1779, 1780, 1781, 1782, 2136, _
                2137, 2138, 2193, 2197, 2201, _
                2202, 2203, 2204, 2205, 2206, _
                2207, 2208, 2253, 2254, 2315, _
                2318, 2319, 2320, 2321, 2322, _
                2323, 2380 _
            })

        ' Allestisci il DB
        Dim sConnStr As String = String.Format("Data Source={0};FailIfMissing=False;", sFileName)
        ' FailIfMissing=False lets the connection create the file when it is absent. The
        ' connection type comes from the reflected assembly, so it is handled as the base
        ' DbConnection.
        Dim cnn As System.Data.Common.DbConnection = priSQLiteActivateObject("SQLiteConnection", sConnStr)
        ' Declared outside the loops so the Finally can dispose the last command if an insert
        ' throws.
        Dim cmdBuilder As System.Data.Common.DbCommand = Nothing
        Try
        cnn.Open()
        ' Schema creation comes first. On the normal path it returns True, and a failing statement
        ' throws instead of returning False.
        If priSQLiteCreateDB(cnn) Then
            Dim sSQLCommand As String

            ' Inizializza la barra di progresso
            proExport.Minimum = 0
            ' Value restarts from 0 on every export; tbrSQLite_Click reads Value and Maximum
            ' afterwards to report the count.
            proExport.Value = 0

            ' Modo demo / completo?
            If Not boDemo Then

                ' Aggiungiamo le voci delle tabelle
                proExport.Maximum = dsADR.ONU.Rows.Count * 2 + _
                    dsADR.Safety.Rows.Count + _
                    dsADR.Security.Rows.Count + _
                    BaseApp.Current.LocaleDataSet.Tables("adrClasse").Rows.Count + _
                    BaseApp.Current.LocaleDataSet.Tables("adrKemler").Rows.Count + _
                    dsADR.Etichetta.Rows.Count
            Else

                ' Aggiungiamo le voci delle tabelle
                proExport.Maximum = liIDs.Count * 2 + _
                    64 + _
                    0 + _
                    BaseApp.Current.LocaleDataSet.Tables("adrClasse").Rows.Count + _
                    BaseApp.Current.LocaleDataSet.Tables("adrKemler").Rows.Count + _
                    dsADR.Etichetta.Rows.Count
            End If
            ' Maximum counts the expected inserts: ONU rows twice (once into ONU, once through the
            ' ONUfts copy), plus the Safety, Security, adrClasse, adrKemler and Etichetta rows.
            ' For example, 100, 100, 100, 9, 40 and 20 rows give 200+100+100+9+40+20 = 469. In
            ' demo mode the list holds 67 IDs, so the ONU part is 134, and the constants stand in
            ' for the Safety and Security counts. ProgressBar rejects a Value above Maximum, so
            ' this total must cover every row actually inserted.
            proExport.Visible = True

            ' ONU
            sSQLCommand = " INSERT INTO ONU ( " & _
                          "   ID, ONU, ONUDS, Classe, CodiceClassificazione, GI, Kemler, Etichetta1, Etichetta2, Etichetta3, Etichetta4, " & _
                          "   DisposizioniSpeciali, QTALimitate, QTAEsenti, ImballaggioIstruzioni, ImballaggioDisposizioniSpeciali, " & _
                          "   ImballaggioDisposizioniInComune, CisterneIstruzioni, CisterneDisposizioniSpeciali, CisterneADRCodice, " & _
                          "   CisterneADRDisposizioniSpeciali, VeicoliTrasportoInCisterna, CT, CodiceRestrizioneGalleria, " & _
                          "   DisposizioniSpecialiColli, DisposizioniSpecialiRinfusa, DisposizioniSpecialiCaricoScarico, " & _
                          "   DisposizioniSpecialiEsercizio, Coefficiente, QTAMax, Divieto, Description, IDRevisione " & _
                          " ) " & _
                          " VALUES ( " & _
                          "   @ID, @ONU, @ONUDS, @Classe, @CodiceClassificazione, @GI, @Kemler, @Etichetta1, @Etichetta2, @Etichetta3, @Etichetta4, " & _
                          "   @DisposizioniSpeciali, @QTALimitate, @QTAEsenti, @ImballaggioIstruzioni, @ImballaggioDisposizioniSpeciali, " & _
                          "   @ImballaggioDisposizioniInComune, @CisterneIstruzioni, @CisterneDisposizioniSpeciali, @CisterneADRCodice, " & _
                          "   @CisterneADRDisposizioniSpeciali, @VeicoliTrasportoInCisterna, @CT, @CodiceRestrizioneGalleria, " & _
                          "   @DisposizioniSpecialiColli, @DisposizioniSpecialiRinfusa, @DisposizioniSpecialiCaricoScarico, " & _
                          "   @DisposizioniSpecialiEsercizio, @Coefficiente, @QTAMax, @Divieto, @Description, @IDRevisione " & _
                          " ) "

            ' Every ONU row is visited. In full mode the OrElse short-circuits and every row goes
            ' in; in demo mode only rows whose ID is in liIDs are inserted.
            For Each onuRow As adrfuDataSet.ONURow In dsADR.ONU.Rows

                ' Scrivi
                If Not boDemo OrElse (boDemo And liIDs.Contains(onuRow.ID)) Then
                    ' A fresh command is created for each row and disposed after it runs, with 33
                    ' parameters, each named after an ONU column and filled from that column of
                    ' the row. Adding a column to ONU means adding it to the CREATE TABLE, to
                    ' ONUfts, to the INSERT text and here.
                    cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ID", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ONU", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ONUDS", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Classe", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CodiceClassificazione", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("GI", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Kemler", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Etichetta1", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Etichetta2", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Etichetta3", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Etichetta4", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("DisposizioniSpeciali", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("QTALimitate", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("QTAEsenti", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ImballaggioIstruzioni", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ImballaggioDisposizioniSpeciali", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ImballaggioDisposizioniInComune", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CisterneIstruzioni", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CisterneDisposizioniSpeciali", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CisterneADRCodice", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CisterneADRDisposizioniSpeciali", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("VeicoliTrasportoInCisterna", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CT", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("CodiceRestrizioneGalleria", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("DisposizioniSpecialiColli", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("DisposizioniSpecialiRinfusa", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("DisposizioniSpecialiCaricoScarico", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("DisposizioniSpecialiEsercizio", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Coefficiente", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("QTAMax", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Divieto", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Description", onuRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("IDRevisione", onuRow))
                    ' ExecuteNonQuery returns the rows inserted, 1 per statement, so Value
                    ' advances by one for each exported row.
                    proExport.Value += cmdBuilder.ExecuteNonQuery
                    cmdBuilder.Dispose()
                End If

                ' Lascia prendere fiato alla GUI
                Application.DoEvents()
            Next

            ' Indicizza la tabella
            sSQLCommand = " INSERT INTO ONUfts SELECT * FROM ONU ORDER BY ID "

            ' Crealo
            cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
            ' ONUfts is filled in one statement from the finished ONU table. SELECT * relies on
            ' ONUfts declaring the same columns in the same order as ONU in priSQLiteCreateDB. The
            ' returned count equals the ONU rows copied, which is the second half of the doubled
            ' ONU share in Maximum.
            proExport.Value += cmdBuilder.ExecuteNonQuery
            cmdBuilder.Dispose()

            ' Lascia prendere fiato alla GUI
            Application.DoEvents()

            ' Safety
            sSQLCommand = " INSERT INTO Safety ( " & _
                          "ID, IndiceKS, Area1, " & _
                          "Area2, Area3, Area4, " & _
                          "Area5, IDRevisione " & _
                          ") " & _
                          "VALUES ( " & _
                          "@ID, @IndiceKS, @Area1, " & _
                          "@Area2, @Area3, @Area4, " & _
                          "@Area5, @IDRevisione " & _
                          ") "

            ' In demo mode Safety rows are filtered by the same ID list as ONU, so a Safety row is
            ' exported only when its ID appears there.
            For Each safRow As adrfuDataSet.SafetyRow In dsADR.Safety

                ' Scrivi
                If Not boDemo OrElse (boDemo And liIDs.Contains(safRow.ID)) Then
                    cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ID", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("IndiceKS", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Area1", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Area2", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Area3", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Area4", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Area5", safRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("IDRevisione", safRow))
                    proExport.Value += cmdBuilder.ExecuteNonQuery
                    cmdBuilder.Dispose()
                End If

                ' Lascia prendere fiato alla GUI
                Application.DoEvents()
            Next

            ' Security
            sSQLCommand = " INSERT INTO Security ( " & _
                          "ID, flCisterna, Valore1, " & _
                          "flColli, Valore2, flRinfusa, " & _
                          "Valore3, IDRevisione " & _
                          ") " & _
                          "VALUES ( " & _
                          "@ID, @flCisterna, @Valore1, " & _
                          "@flColli, @Valore2, @flRinfusa, " & _
                          "@Valore3, @IDRevisione " & _
                          ") "

            ' Security follows the same ID rule. flCisterna, flColli and flRinfusa are BOOL NOT
            ' NULL in the SQLite schema, so a DBNull in any of them makes that insert throw.
            For Each secRow As adrfuDataSet.SecurityRow In dsADR.Security

                ' Scrivi
                If Not boDemo OrElse (boDemo And liIDs.Contains(secRow.ID)) Then
                    cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("ID", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("flCisterna", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Valore1", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("flColli", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Valore2", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("flRinfusa", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("Valore3", secRow))
                    cmdBuilder.Parameters.Add(priSQLiteCreatePara("IDRevisione", secRow))
                    proExport.Value += cmdBuilder.ExecuteNonQuery
                    cmdBuilder.Dispose()
                End If

                ' Lascia prendere fiato alla GUI
                Application.DoEvents()
            Next

            ' ====================================================================================
            ' TABELLE LOCALI
            ' ====================================================================================

            ' Locale: adrClasse - ClassificationCode
            sSQLCommand = " INSERT INTO adrClasse ( ID, CI, DS, Description ) VALUES ( @ID, @CI, @DS, @Description ) "

            ' adrClasse and adrKemler come from the application's locale dataset, not dsADR, and
            ' are copied whole in both modes. Select with an empty filter orders them by ID.
            For Each itemRow As DataRow In BaseApp.Current.LocaleDataSet.Tables("adrClasse").Select(String.Empty, " ID ASC ")
                cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("ID", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("CI", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("DS", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("Description", itemRow))
                proExport.Value += cmdBuilder.ExecuteNonQuery
                Application.DoEvents()
                cmdBuilder.Dispose()
            Next

            ' Locale: adrKemler - Kemler
            sSQLCommand = " INSERT INTO adrKemler ( ID, CI, DS, Description ) VALUES ( @ID, @CI, @DS, @Description ) "

            ' Same whole-table copy for adrKemler; no ID filter applies to lookup tables.
            For Each itemRow As DataRow In BaseApp.Current.LocaleDataSet.Tables("adrKemler").Select(String.Empty, " ID ASC ")
                cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("ID", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("CI", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("DS", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("Description", itemRow))
                proExport.Value += cmdBuilder.ExecuteNonQuery
                Application.DoEvents()
                cmdBuilder.Dispose()
            Next

            ' Locale: Etichetta
            sSQLCommand = " INSERT INTO Etichetta ( ID, CI, Nome, DS, Description ) VALUES ( @ID, @CI, @Nome, @DS, @Description ) "

            ' Etichetta is the only lookup table taken from dsADR; tbrSQLite_Click fills it before
            ' the export.
            For Each itemRow As adrfuDataSet.EtichettaRow In CType(dsADR.Etichetta.Select(String.Empty, " ID ASC "), adrfuDataSet.EtichettaRow())
                cmdBuilder = priSQLiteActivateObject("SQLiteCommand", sSQLCommand, cnn)
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("ID", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("CI", itemRow))
                ' Nome is stored without .bmp, so a Nome of label1.bmp is written as label1.
                ' Replace removes the text wherever it appears in the name.
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("Nome", itemRow.Nome.Replace(".bmp", String.Empty)))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("DS", itemRow))
                cmdBuilder.Parameters.Add(priSQLiteCreatePara("Description", itemRow))
                proExport.Value += cmdBuilder.ExecuteNonQuery
                Application.DoEvents()
                cmdBuilder.Dispose()
            Next
        End If

        Finally
            ' Runs on success and on error. Disposing a command the loop already disposed is
            ' allowed by the IDisposable contract, and closing the connection releases the SQLite
            ' file.
            If Not cmdBuilder Is Nothing Then cmdBuilder.Dispose()
            cnn.Close()
            cnn.Dispose()
        End Try

        ' Reached only when no exception escaped; boReturn is never changed, so the result on this
        ' path is True.
        proExport.Visible = False

        ' Ritorna
        Return boReturn
    End Function

    ''' <summary>
    ''' Asks the user for a report, binds dsADR and opens a preview. Returns False only when the
    ''' preview itself reports failure; a report choice left empty returns True, so callers show
    ''' queued events only on a real failure.
    ''' </summary>
    Public Overridable Function PrintPreview() As Boolean

        ' Ritorno
        Dim boState As Boolean = False

        ' Apri il gestore di report
        If rptManager Is Nothing Then
            ' Created on first use by whichever report method runs first; the language falls back
            ' to it when the application has none set.
            rptManager = New Reports.clReportMan("ONU", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        End If

        ' Preleva input
        Dim sReportName As String = rptManager.ChooseReport(Me)

        ' Fai il report
        If Not String.IsNullOrEmpty(sReportName) Then

            ' Bindings
            If sReportName.EndsWith(".en") Then
                ' Report names ending in .en get the LocalReportONU table from the application's
                ' report data source, together with the destination en.
                Dim ds As DataSet = BaseApp(Of ADRApp).Current.LocalReportDataSource

                ' Il dataset è già pronto normalmente
                rptManager.ReportParameter("LocalisationTable") = ds.Tables("LocalReportONU")
                rptManager.ReportParameter("LocaleDestination") = "en"
            Else
                ' Cleared explicitly because rptManager is reused: otherwise an earlier .en choice
                ' would leave en in place for the next report.
                rptManager.ReportParameter("LocaleDestination") = Nothing
            End If

            ' Mostra il reporto
            rptManager.ReportName = sReportName
            ' Name and data source are set just before the call, so each run uses the current
            ' in-memory dsADR, including edits not yet saved.
            rptManager.DataSetSource = dsADR
            boState = rptManager.PrintPreview(Me)
        Else

            ' Uscita silente (quindi è OK uscire)
            boState = True
        End If

        ' Esci
        Return boState
    End Function

    ''' <summary>
    ''' Same flow as PrintPreview, ending in PrintReport, which is called without an owner form.
    ''' </summary>
    Public Overridable Function PrintMe() As Boolean

        ' Ritorno
        Dim boState As Boolean = False

        ' Apri il gestore di report
        If rptManager Is Nothing Then
            rptManager = New Reports.clReportMan("ONU", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        End If

        ' Preleva input
        Dim sReportName As String = rptManager.ChooseReport(Me)

        ' Fai il report
        If Not String.IsNullOrEmpty(sReportName) Then

            ' Bindings
            If sReportName.EndsWith(".en") Then
                Dim ds As DataSet = BaseApp(Of ADRApp).Current.LocalReportDataSource

                ' Il dataset è già pronto normalmente
                rptManager.ReportParameter("LocalisationTable") = ds.Tables("LocalReportONU")
                rptManager.ReportParameter("LocaleDestination") = "en"
            Else
                rptManager.ReportParameter("LocaleDestination") = Nothing
            End If

            ' Mostra il reporto
            rptManager.ReportName = sReportName
            rptManager.DataSetSource = dsADR
            boState = rptManager.PrintReport()
        Else

            ' Uscita silente (quindi è OK uscire)
            boState = True
        End If

        ' Esci
        Return boState
    End Function

    ''' <summary>
    ''' Same flow again, ending in ExportReport. The three report methods differ only in that final
    ''' call, so a change to the binding steps has to be made in all three.
    ''' </summary>
    Public Overridable Function ExportMe() As Boolean

        ' Ritorno
        Dim boState As Boolean = False

        ' Apri il gestore di report
        If rptManager Is Nothing Then
            rptManager = New Reports.clReportMan("ONU", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        End If

        ' Preleva input
        Dim sReportName As String = rptManager.ChooseReport(Me)

        ' Fai il report
        If Not String.IsNullOrEmpty(sReportName) Then

            ' Bindings
            If sReportName.EndsWith(".en") Then
                Dim ds As DataSet = BaseApp(Of ADRApp).Current.LocalReportDataSource

                ' Il dataset è già pronto normalmente
                rptManager.ReportParameter("LocalisationTable") = ds.Tables("LocalReportONU")
                rptManager.ReportParameter("LocaleDestination") = "en"
            Else
                rptManager.ReportParameter("LocaleDestination") = Nothing
            End If

            ' Mostra il reporto
            rptManager.ReportName = sReportName
            rptManager.DataSetSource = dsADR
            boState = rptManager.ExportReport(Me)
        Else

            ' Uscita silente (quindi è OK uscire)
            boState = True
        End If

        ' Esci
        Return boState
    End Function

    ''' <summary>Crea un clipboard da un datagridview</summary>
    Public Sub CopyDataGridViewToClipboard(ByRef dgv As DataGridView)

        ' Builds tab-separated text from the visible columns only. GetFirstColumn/GetNextColumn
        ' follow display order, not the order of the Columns collection. At least one visible
        ' column is required: with none, GetFirstColumn returns Nothing and the header loop fails
        ' on its first pass.
        Dim sbCopy As String = String.Empty
        Dim column As DataGridViewColumn = dgv.Columns.GetFirstColumn(DataGridViewElementStates.Visible)

        ' Le testate IO so come farle, stavolta niente paturnie
        Do
            sbCopy &= column.HeaderText & vbTab
            column = dgv.Columns.GetNextColumn(column, DataGridViewElementStates.Visible, DataGridViewElementStates.None)
        Loop While Not column Is Nothing

        ' Elimina l'ultimo tab
        sbCopy = sbCopy.Substring(0, sbCopy.Length - 1)

        ' Aggiungi un CR/LF
        sbCopy &= Environment.NewLine

        ' Aggiungi ora i vari pezzi delle righe
        For Each row As DataGridViewRow In dgv.Rows

            ' Aggiungi tutto lo schifo
            column = dgv.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            ' Each row starts again from the first visible column. A Nothing value adds no text
            ' but keeps its tab, so later fields stay aligned. For example, 1203 followed by a
            ' Nothing cell gives 1203 and a tab, and trimming the last tab leaves 1203 alone on
            ' that line.
            Do
                If Not (row.Cells(column.Index).Value Is Nothing) Then
                    sbCopy &= row.Cells(column.Index).Value.ToString
                End If

                sbCopy &= vbTab

                ' La colonna successiva
                column = dgv.Columns.GetNextColumn(column, DataGridViewElementStates.Visible, DataGridViewElementStates.None)
            Loop While Not column Is Nothing

            ' Elimina l'ultimo tab
            sbCopy = sbCopy.Substring(0, sbCopy.Length - 1)

            ' Aggiungi un CR/LF
            sbCopy &= Environment.NewLine
        Next

        ' Copia negli appunti
        Dim objDataObject As New DataObject
        objDataObject.SetText(sbCopy)

        Try
            ' True keeps the text on the clipboard after the application exits. The clipboard can
            ' be held by another process, so a failure is only logged and the copy is dropped
            ' without telling the user.
            Clipboard.SetDataObject(objDataObject, True)
        Catch ex As System.Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        ' Fine!
        Exit Sub
    End Sub

    ''' <summary>
    ''' Fills the filter combos with the ONU table's column names and with the comparison operators
    ''' of DataView filter expressions. The ! tag on buFilter marks setup in progress:
    ''' mnuFilterApply_Click does nothing while it is set, and it is cleared once the lists are
    ''' ready.
    ''' </summary>
    Private Sub frmManONU_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Compila la lista
        buFilter.Tag = "!"
        For Each dcol As DataColumn In dsADR.ONU.Columns
            comFilterColumn.Items.Add(dcol.ColumnName)
        Next
        ' IS is meant for the value null, which mnuFilterApply_Click leaves unquoted, giving for
        ' example Kemler IS null.
        comFilterCond.Items.AddRange(New Object() {"=", "<>", ">", "<", ">=", "<=", "LIKE", "NOT LIKE", "IS"})
        buFilter.Tag = String.Empty
    End Sub

    ''' <summary>
    ''' Cache of reflected SQLite types keyed by lower-cased name, filled by priSQLiteActivateObject
    ''' and kept for the life of the form.
    ''' </summary>
    Private SQLiteTypes As New Dictionary(Of String, Type)

    ''' <summary>
    ''' Checks ONU, then Safety, then Security for pending changes, stopping at the first table that
    ''' has any. ONU counts only Added and Modified rows, while the other two also count Deleted
    ''' ones, matching what the save routines send.
    ''' </summary>
    Private Sub frmManONU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim boDataFound As Boolean = False

        ' Seleziona tutte le righe che hanno subito modifiche
        Dim arrTmpONU() As adrfuDataSet.ONURow = CType(dsADR.ONU.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent), adrfuDataSet.ONURow())
        If Not (arrTmpONU Is Nothing) AndAlso arrTmpONU.Length > 0 Then

            ' Ho trovato qualcosa: attenzione!
            boDataFound = True
        Else

            ' Filtro comandi
            Const enumFiltro As DataViewRowState = DataViewRowState.Added Or _
                                                   DataViewRowState.Deleted Or _
                                                   DataViewRowState.ModifiedCurrent

            ' Seleziona tutte le righe che hanno subito modifiche
            Dim arrTmpSaf() As adrfuDataSet.SafetyRow = CType(dsADR.Safety.Select(Nothing, Nothing, enumFiltro), adrfuDataSet.SafetyRow())
            If Not (arrTmpSaf Is Nothing) AndAlso arrTmpSaf.Length > 0 Then

                ' Ho trovato qualcosa: attenzione!
                boDataFound = True
            Else

                ' Seleziona tutte le righe che hanno subito modifiche
                Dim arrTmpSec() As adrfuDataSet.SecurityRow = CType(dsADR.Security.Select(Nothing, Nothing, enumFiltro), adrfuDataSet.SecurityRow())
                If Not (arrTmpSec Is Nothing) AndAlso arrTmpSec.Length > 0 Then

                    ' Ho trovato qualcosa: attenzione!
                    boDataFound = True
                Else

                    ' Niente da dire
                    boDataFound = False

                    ' Continua così
                    e.Cancel = False
                End If
            End If
        End If

        ' Hai trovato qualcosa?
        If boDataFound Then
            ' Yes saves and lets the form close only when nothing is left unsaved, No discards the
            ' changes, and Cancel keeps the form open.
            Select Case MsgBox("Ci sono modifiche non salvate. Vuoi salvarle adesso?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Modifiche non salvate")
                Case MsgBoxResult.Yes

                    ' Salva
                    Salva()
                    ' ONU is re-checked with the same row-state filter the save uses. Safety and
                    ' Security use GetChanges, which also sees Deleted rows and returns Nothing
                    ' once AcceptChanges has run, so a table whose save failed keeps the form
                    ' open.
                    e.Cancel = dsADR.ONU.Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent).Length > 0 _
                        OrElse Not dsADR.Safety.GetChanges() Is Nothing _
                        OrElse Not dsADR.Security.GetChanges() Is Nothing
                Case MsgBoxResult.Cancel

                    ' Annulla
                    e.Cancel = True
                Case Else

                    ' Continua così
                    e.Cancel = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads ONU, Security and Safety after the user accepts that unsaved edits will be lost. The
    ''' view is sorted by ONU and limited to rows whose STATO is INU, so rows set to DEL by
    ''' buDel_Click drop out of the grid.
    ''' </summary>
    Private Sub buLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buLoad.Click

        ' Ricaricare?
        If MsgBox("Ricaricando i dati si perderanno eventuali modifiche non salvate. Procedere ugualmente?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "Debug") = MsgBoxResult.Ok Then

            ' Sorting e filtro
            bsONU.Sort = " ONU ASC "
            ' Filter and sort are set on the BindingSource before Fill, and the view applies them
            ' to the rows that arrive.
            bsONU.Filter = " STATO = 'INU' "

            ' 1) Prima ONU
            Using taONU As New adrfuDataSetTableAdapters.ONUTableAdapter
                taONU.Fill(dsADR.ONU)
            End Using

            ' Abilita i bottoni
            buSave.Enabled = True
            ' Editing and report buttons are enabled right after ONU is filled, before Security
            ' and Safety are loaded.
            buAdd.Enabled = True
            buPro.Enabled = True
            buDel.Enabled = True

            tbrPDF.Enabled = True
            tbrPreview.Enabled = True
            tbrPrint.Enabled = True

            ' Il filtro
            buFilter.Enabled = True

            ' 2) Security
            Using taSec As New adrfuDataSetTableAdapters.SecurityTableAdapter
                taSec.Fill(dsADR.Security)
            End Using

            ' 3) Safety
            Using taSaf As New adrfuDataSetTableAdapters.SafetyTableAdapter
                ' After the last fill, labRevisione's own text serves as the format string, with
                ' {0} replaced by LAST_REVISION. Once the placeholder is gone, a later load finds
                ' none and leaves the text as it is.
                taSaf.Fill(dsADR.Safety)
            End Using

            ' Impostazione dell'ultima revisione
            labRevisione.Text = String.Format(labRevisione.Text, LAST_REVISION.ToString)
        End If

        ' Fine
        Exit Sub
    End Sub

    Private Sub buSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buSave.Click
        ' The button only delegates; Salva is the single place where all three tables are saved.
        Salva()
    End Sub

    Private Sub buCopia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCopia.Click
        ' ClipboardCopyMode governs the grid's own Ctrl+C copy. The button's text is built by
        ' CopyDataGridViewToClipboard from the visible columns instead.
        Me.grdONU.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithAutoHeaderText
        CopyDataGridViewToClipboard(Me.grdONU)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Deletes softly. The row stays in the table with Stato DEL and the current revision, becoming
    ''' a Modified row that priSaveONU sends as an update, and the INU filter on bsONU then hides
    ''' it. A current row is required: with none, the cast gives Nothing and .Row throws.
    ''' </summary>
    Private Sub buDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDel.Click

        ' Sicuro?
        If MsgBox("Sei sicuro di voler eliminare l'elemento corrente?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation, "Conferma eliminazione") = MsgBoxResult.Yes Then

            ' Marcalo come eliminato
            Dim rowCurr As DataRow = CType(bsONU.Current, DataRowView).Row
            rowCurr("Stato") = "DEL"
            ' Stamps the revision at once, so the grid shows the row as changed in this revision
            ' before Salva stamps it again.
            rowCurr("IDRevisione") = LAST_REVISION

            ' Passa le modifiche al BS
            bsONU.EndEdit()
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' AddNew appends a blank row and makes it current, so the property form opened next works on
    ''' that new row.
    ''' </summary>
    Private Sub buAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buAdd.Click

        bsONU.AddNew()
        Proprieta()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the property form on the currently selected grid row.
    ''' </summary>
    Private Sub buPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPro.Click

        Proprieta()
        Exit Sub
    End Sub

    ''' <summary>
    ''' The summary content is not refreshed here; AggiornaRiepilogo runs on selection change and
    ''' returns early while the panel is collapsed.
    ''' </summary>
    Private Sub buRiepilogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buRiepilogo.Click

        ' Toggle del pannello appropriato
        panMain.Panel2Collapsed = Not buRiepilogo.Checked
        Exit Sub
    End Sub

    ''' <summary>
    ''' The event queue is shown only when the report call returns False; leaving the report choice
    ''' empty returns True and stays silent.
    ''' </summary>
    Private Sub tbrPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrPrint.Click

        ' Chiama il report
        If Not PrintMe() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Same rule as printing: only a failed preview shows the queued events.
    ''' </summary>
    Private Sub tbrPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrPreview.Click

        ' Chiama il report
        If Not PrintPreview() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Same rule for export: a declined choice is silent, and a failed export shows the queued
    ''' events.
    ''' </summary>
    Private Sub tbrPDF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbrPDF.Click

        ' Chiama il report
        If Not ExportMe() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Reloads Etichetta, ONU, Security and Safety with the FillByExisting queries, then writes two
    ''' SQLite files into a folder the user picks. The first export, with boDemo False, copies every
    ''' loaded row; the second, with True, copies only rows whose IDs are in the export's fixed
    ''' list. A message after each export reports proExport.Value over Maximum.
    ''' </summary>
    Private Sub tbrSQLite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbrSQLite.Click

        ' Ricaricare?
        If MsgBox("Prima di procedere devo ricaricare i dati: eventuali modifiche non salvate saranno perse. Procedere ugualmente?", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "Debug") = MsgBoxResult.Ok Then

            ' Database da creare
            Dim sDemoDB As String = TempFiles.GetDefaultFileName("ADR", "sqlite")
            Dim sFullDB As String = TempFiles.GetDefaultFileName("ADRDEMO", "sqlite")

            ' Cambia il titolo
            diaFolder.Description = String.Format("In quale percorso vuoi salvare i database SQLite con nome '{0}' e '{1}'?", sDemoDB, sFullDB)

            ' Attendi!
            labRevisione.Text = "ATTENDERE!"

            ' Seleziona il percorso
            If diaFolder.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Salva i files
                Dim sPath As String = diaFolder.SelectedPath
                sDemoDB = sPath & "\" & sDemoDB
                sFullDB = sPath & "\" & sFullDB

                ' Le icone
                Using taLoca As New adrfuDataSetTableAdapters.EtichettaTableAdapter
                    ' Etichetta must be loaded here because priSQLiteExportDB reads it from dsADR,
                    ' while adrClasse and adrKemler come from the locale dataset.
                    taLoca.Fill(dsADR.Etichetta)
                End Using

                ' 1) Prima ONU
                Using taONU As New adrfuDataSetTableAdapters.ONUTableAdapter
                    taONU.FillByExisting(dsADR.ONU)
                End Using

                ' 2) Security
                Using taSec As New adrfuDataSetTableAdapters.SecurityTableAdapter
                    taSec.FillByExisting(dsADR.Security)
                End Using

                ' 3) Safety
                Using taSaf As New adrfuDataSetTableAdapters.SafetyTableAdapter
                    taSaf.FillByExisting(dsADR.Safety)
                End Using

                ' Crea il DB per il database completo
                If priSQLiteExportDB(sDemoDB, False) Then
                    ' Value and Maximum still hold the figures of the export just finished,
                    ' because the progress bar is only hidden at its end, for example 469 of 469
                    ' when every expected row went in.
                    MsgBox(String.Format("Per il database completo: esportati con successo {0} su {1} record!", proExport.Value, proExport.Maximum), MsgBoxStyle.Information, "Esportazione adrfu completata")
                End If

                ' Crea il DB demo
                If priSQLiteExportDB(sFullDB, True) Then
                    ' The second export resets Value to 0 before it starts, so this message
                    ' reports that export's own count.
                    MsgBox(String.Format("Per il database demo: esportati con successo {0} su {1} record!", proExport.Value, proExport.Maximum), MsgBoxStyle.Information, "Esportazione adrde completata")
                End If

                ' Abilita i bottoni
                buSave.Enabled = True
                ' Buttons are enabled only when a folder was chosen. In either case labRevisione
                ' is reset below to the revision text, replacing the ATTENDERE! shown during the
                ' wait.
                buAdd.Enabled = True
                buPro.Enabled = True
                buDel.Enabled = True

                tbrPDF.Enabled = True
                tbrPreview.Enabled = True
                tbrPrint.Enabled = True
            End If

            ' Ripristina la revisione
            labRevisione.Text = String.Format("Revisione: {0}", LAST_REVISION.ToString)
        End If

        ' Fine
        Exit Sub
    End Sub

    ''' <summary>
    ''' Builds a BindingSource filter from the column, operator and value controls and applies it.
    ''' Nothing happens while buFilter.Tag holds the ! set during setup and reset.
    ''' </summary>
    Private Sub mnuFilterApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilterApply.Click

        ' La stringa del filtro
        Dim sFilter As String = String.Empty

        ' Filtro
        If buFilter.Tag.ToString <> "!" Then
            If Not (comFilterColumn.SelectedItem Is Nothing) AndAlso Not (comFilterCond.SelectedItem Is Nothing) Then

                ' Leggi i valori
                Dim sColumnName As String = comFilterColumn.SelectedItem.ToString.Trim
                Dim sCondition As String = comFilterCond.SelectedItem.ToString.Trim
                Dim sValue As String = txtFilterValue.Text

                ' Prepara il filtro
                If Not String.IsNullOrEmpty(sColumnName) AndAlso Not String.IsNullOrEmpty(sCondition) Then
                    ' The text starts with the column, the operator and a space; for example ONU
                    ' and = become ONU = followed by the value part.
                    sFilter = sColumnName & " " & sCondition & " "

                    ' Controlla che la colonna sia presente
                    If dsADR.ONU.Columns.Contains(sColumnName) Then

                        ' Controlla per il tipo
                        If dsADR.ONU.Columns(sColumnName).DataType Is GetType(String) Then

                            ' Per vuoto/non vuoto
                            If sValue = "null" Then
                                ' The literal null is passed unquoted, so with IS it forms an
                                ' expression such as Kemler IS null rather than a comparison with
                                ' the text null.
                                sFilter &= " " & sValue
                            Else
                                ' Other values for String columns are quoted, with embedded quotes
                                ' doubled: O'Neil becomes 'O''Neil', and LIKE with 12% becomes ONU
                                ' LIKE '12%'. Numbers, dates and other types are appended as
                                ' typed.
                                sFilter &= " '" & sValue.Replace("'", "''") & "' "
                            End If
                        Else

                            ' Numeri, date etc.
                            sFilter &= " " & sValue
                        End If
                    End If
                End If
            End If

            ' Fai il filtro
            If Not String.IsNullOrEmpty(sFilter) Then
                ' If the column is not in the ONU table, the text holds only the column and
                ' operator, so the assignment below throws, and the Catch restores the previous
                ' filter. A successful filter replaces the STATO = 'INU' filter from buLoad_Click,
                ' so rows set to DEL can appear again.
                Dim sOldFilter As String = bsONU.Filter
                Try
                    bsONU.Filter = sFilter
                    ' The menu text echoes the applied expression, so the active filter stays
                    ' visible to the user.
                    mnuFilterApply.Text = "&Applica filtro (" & sFilter & ")"
                Catch ex As System.Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                    bsONU.Filter = sOldFilter
                    mnuFilterApply.Text = "&Applica filtro (manca qualcosa!)"
                End Try
            Else
                ' Reached when no column or operator was selected; the current filter stays as it
                ' was.
                mnuFilterApply.Text = "&Applica filtro (manca qualcosa!)"
            End If
        End If

        ' Fine
        Exit Sub
    End Sub

    ''' <summary>
    ''' Resets the filter controls and clears every filter on bsONU, the STATO = 'INU' one included,
    ''' so rows set to DEL stay visible until the next load. The ! tag is held during the reset and
    ''' cleared at the end.
    ''' </summary>
    Private Sub mnuFilterCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFilterCancel.Click

        buFilter.Tag = "!"
        bsONU.RemoveFilter()
        comFilterColumn.SelectedItem = Nothing
        comFilterCond.SelectedItem = Nothing
        txtFilterValue.Text = String.Empty
        mnuFilterApply.Text = "&Applica filtro"
        buFilter.Tag = String.Empty
    End Sub

    ''' <summary>
    ''' Any cell double-click, header cells included, opens the property form on the current row.
    ''' </summary>
    Private Sub grdONU_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdONU.CellDoubleClick

        ' Proprietà
        Proprieta()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Owner-draws two columns for data rows only (the header row has index -1). colDivieto shows
    ''' an icon instead of its value, and colIDRevisione is drawn bold when it equals LAST_REVISION;
    ''' all other cells keep default painting. Both columns must exist in grdONU, or Columns(name)
    ''' returns Nothing and .Index fails on every paint.
    ''' </summary>
    Private Sub grdONU_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdONU.CellPainting

        ' Le variabili di disegno
        If e.RowIndex >= 0 Then

            '==================================================
            ' DISEGNO PER LA COLONNA DIVERSO
            '==================================================
            If grdONU.Columns("colDivieto").Index = e.ColumnIndex Then

                ' Toglimi dai piedi: CRAPPA! Perché darmi indietro le risorse non utilizzate?
                Dim backBrush As SolidBrush = New SolidBrush(e.CellStyle.BackColor)
                Dim linColor As SolidBrush = New SolidBrush(grdONU.GridColor)
                Dim linPen As Pen = New Pen(linColor)

                ' The background and the bottom and right grid lines are drawn by hand, because
                ' setting Handled suppresses all default painting of the cell, borders included.
                ' The lines sit one pixel inside the right and bottom edges, where the grid's
                ' single border would be.
                Try

                    ' Disegna il background
                    e.Graphics.FillRectangle(backBrush, e.CellBounds)

                    ' Disegna le linee di DataGridView
                    e.Graphics.DrawLine(linPen, _
                                        e.CellBounds.Left, _
                                        e.CellBounds.Bottom - 1, _
                                        e.CellBounds.Right - 1, _
                                        e.CellBounds.Bottom - 1)
                    e.Graphics.DrawLine(linPen, _
                                        e.CellBounds.Right - 1, _
                                        e.CellBounds.Top, _
                                        e.CellBounds.Right - 1, _
                                        e.CellBounds.Bottom)

                    ' Controlla il divieto
                    If Not e.Value Is Nothing Then

                        ' Definito, attendiamo la icona
                        Dim icoMark As Image = Nothing

                        ' Only three values, compared as text, map to icons: 0, 2 and 255. Any
                        ' other value, such as 1, leaves the cell with background and lines only.
                        Select Case e.Value.ToString
                            Case "0"

                                ' Niente
                                icoMark = My.Resources.Face01s16
                            Case "2"

                                ' Tunnel
                                icoMark = My.Resources.Face02s16
                            Case "255"

                                ' Non definito
                                icoMark = My.Resources.Face03s16
                            Case Else
                                icoMark = Nothing
                        End Select

                        ' Disegnamola
                        If Not icoMark Is Nothing Then
                            ' The icon is drawn at the cell's top-left corner at its own size,
                            ' without scaling to the cell.
                            e.Graphics.DrawImage(icoMark, _
                                                 e.CellBounds.X, e.CellBounds.Y)
                        End If
                    End If

                    ' Prosegui!
                    e.Handled = True
                Catch ex As Exception
                    ' On a drawing error, Handled stays False and the grid paints the cell itself.
                    e.Handled = False
                Finally
                    ' The brushes and pen are created on every cell paint, so they are released
                    ' here on every path.
                    linPen.Dispose()
                    linColor.Dispose()
                    backBrush.Dispose()
                End Try
                Exit Sub

                '==================================================
                ' DISEGNO PER LA COLONNA IDREVISIONE
                '==================================================
            ElseIf grdONU.Columns("colIDRevisione").Index = e.ColumnIndex Then

                ' Toglimi dai piedi: CRAPPA! Perché darmi indietro le risorse non utilizzate?
                If Not e.Value Is Nothing AndAlso Not DBNull.Value.Equals(e.Value) AndAlso CInt(e.Value) = LAST_REVISION Then
                    ' Only cells holding the current revision are owner-drawn. For example, 20 is
                    ' drawn bold while LAST_REVISION is 20, while 19, DBNull or an empty new row
                    ' fall to default painting. DBNull is checked before CInt, which would fail on
                    ' it.
                    Dim backBrush As SolidBrush = New SolidBrush(e.CellStyle.BackColor)
                    Dim linColor As SolidBrush = New SolidBrush(grdONU.GridColor)
                    Dim linPen As Pen = New Pen(linColor)

                    Try

                        ' Disegna il background
                        e.Graphics.FillRectangle(backBrush, e.CellBounds)

                        ' Disegna le linee di DataGridView
                        e.Graphics.DrawLine(linPen, _
                                            e.CellBounds.Left, _
                                            e.CellBounds.Bottom - 1, _
                                            e.CellBounds.Right - 1, _
                                            e.CellBounds.Bottom - 1)
                        e.Graphics.DrawLine(linPen, _
                                            e.CellBounds.Right - 1, _
                                            e.CellBounds.Top, _
                                            e.CellBounds.Right - 1, _
                                            e.CellBounds.Bottom)

                        ' Disegna la stringa
                        Using fntBold As New Font(e.CellStyle.Font, FontStyle.Bold)
                            ' The value is drawn 2 pixels in from the corner, in black, with a
                            ' bold copy of the cell's font that is disposed right after.
                            e.Graphics.DrawString(CStr(e.Value), _
                                                  fntBold, _
                                                  Brushes.Black, _
                                                  e.CellBounds.X + 2, _
                                                  e.CellBounds.Y + 2, _
                                                  StringFormat.GenericDefault)
                        End Using

                        ' Prosegui!
                        e.Handled = True
                    Catch ex As Exception
                        e.Handled = False
                    Finally
                        linPen.Dispose()
                        linColor.Dispose()
                        backBrush.Dispose()
                    End Try
                Else

                    ' Prosegui!
                    e.Handled = False
                End If
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the summary panel in step with the grid's current row.
    ''' </summary>
    Private Sub grdONU_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdONU.SelectionChanged

        ' Aggiorna il riepilogo?
        AggiornaRiepilogo()
        Exit Sub
    End Sub

#End Region


    '== CONSTRUCTOR / FINALIZER
#Region "Constructor / Finalizer"

    ''' <summary>
    ''' InitializeComponent must come first: FixDefaultFont is given Me.Controls, which exist only
    ''' after the designer code has created them.
    ''' </summary>
    Public Sub New()

        ' Inizializza la form
        InitializeComponent()

        ' Setta il font di default: tutto quanto
        BaseApp.FixDefaultFont(Me.Controls)
    End Sub

#End Region

End Class
End Namespace
