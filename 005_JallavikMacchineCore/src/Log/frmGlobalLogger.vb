Imports Jallavik.Framework
Imports Jallavik.Framework.UI.IO
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Jallavik.Macchine.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.List.Events

Namespace Log
''' <summary>
''' A dockable window that shows the live log, the stored log sessions and the event log report on
''' three tabs. It also acts as the source for the edit commands and for the log dump.
''' </summary>
Public Class frmGlobalLogger
    Inherits DockingSuite.Docking.DockContent
    Implements IAppWinStyle, ISupportsEdit, IGlobalLoggerDumper


#Region " Dichiarazione variabili "

    Private iLastEventLogID As Integer = 0
    Private iLastLogID As Integer = 0

    ''' <summary>
    ''' 0 in the two markers above means nothing has been loaded yet.
    ''' </summary>
    Private cGlobalLoggerSaver As clGlobalLoggerSaverExtended
    ''' <summary>
    ''' Nothing here means no report has been chosen yet, and the next preview asks the user to pick
    ''' one.
    ''' </summary>
    Private rowReportClassInTab As DataRow

    Protected uPrw As ucPreview
    Protected rptManager As absReportMan
    Protected dsCEM As cemfuDataSet

#End Region


#Region " Inizializzazione e rilascio risorse "

    Public Sub New()

        ' Chiamata richiesta da Progettazione
        InitializeComponent()

        ' Nessun report visualizzato inizialmente nelle tab
        rowReportClassInTab = Nothing

        ' Aggiungi le aggiunte di inizializzazione dopo la chiamata a InitializeComponent
        Text = MyBase.TabText

        ' Outside design mode the filters start from the global logger's threshold and an empty
        ' area.
        If Not BaseApp.DesignMode Then

            ' Filtri iniziali presi dal registro eventi globale
            byMinimalSeverity = BaseApp.Current.GlobalLogger.MinimalSeverity
            ' The backing fields are set directly rather than through the properties, because both
            ' setters write to cGlobalLoggerSaver, which is created further down.
            sTargetArea = String.Empty

            Dim sIntByteFormat As String = "{0:X} - {1}"

            Dim cApp As CEMApp = BaseApp.Current

#Region " Default font "

            ' INFO SUL FONT
            BaseApp.FixDefaultFont(Me.Controls)

#End Region

#Region " Theme Manager "

            ' CONFIGURAZIONE DEL THEME MANAGER
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

#End Region

            ' CONFIGURAZIONE DELLA RICHIESTA DI HELP SENSIBILE AL CONTESTO
            hlpProv.HelpNamespace = BaseApp.HelpFile

            ' CONFIGURAZIONE DEGLI ATTRIBUTI DI DEFAULT PER IL SAVE FILE DIALOG
            diaSave.Title = BaseApp.GetString("Seleziona il percorso dove salvare il file di log")
            diaSave.Filter = BaseApp.Current.GetDialogFilter("LOG")
            diaSave.AddExtension = True

            ' CONFIGURAZIONE DEI CONTROLLI
            txtLog.Tag = Me
            txtLogSession.Tag = Me
            ' Each item reads as the hexadecimal byte value and the name; a value of 10 would show
            ' as "A - " followed by the name.
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Info), enGlobalLoggerSeverity.Info))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.DBGInfo), enGlobalLoggerSeverity.DBGInfo))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Info), enGlobalLoggerSeverity.Info))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Info), enGlobalLoggerSeverity.Info))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Warning), enGlobalLoggerSeverity.Warning))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Critical), enGlobalLoggerSeverity.Critical))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Fatal), enGlobalLoggerSeverity.Fatal))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Critical), enGlobalLoggerSeverity.Critical))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Critical), enGlobalLoggerSeverity.Critical))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.Fatal), enGlobalLoggerSeverity.Fatal))
            comSeverity.Items.Add(String.Format(sIntByteFormat, CByte(enGlobalLoggerSeverity.User), enGlobalLoggerSeverity.User))
            ' The handler is attached only after this initial selection, so setting the index here
            ' does not run the MinimalSeverity setter, which needs cGlobalLoggerSaver and that
            ' object does not exist yet.
            comSeverity.SelectedIndex = MinimalSeverity
            AddHandler comSeverity.SelectedIndexChanged, AddressOf comSeverity_SelectedIndexChanged

            ' Inizializza la variabile pubblica e fai partire il salvataggio
            cGlobalLoggerSaver = New clGlobalLoggerSaverExtended(BaseApp.Current.GlobalLogger)
            cGlobalLoggerSaver.SaverMode = enGlobalLoggerSaverMode.OnBufferFull
            ' Every line the saver accepts is routed through this delegate into the console box.
            cGlobalLoggerSaver.SetCustomLogEventTriggeredDelegate = New LogEventTriggeredEventHandler(Of EventArgs(Of String))(AddressOf cGlobalLoggerSaver_CustomLogEventTriggered)
            ' This stamp also builds the default file name offered by SaveToFile.
            cGlobalLoggerSaver.SessionDate = Now

            ' Genera il messaggio di benvenuto su questa finestra
            priGenerateWelcomeMessage(cApp.GlobalLogger)

        End If

    End Sub

    Private Sub frmGlobalLogger_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        priEnableButtons()

    End Sub

    Private Sub frmGlobalLogger_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        ' Rilascia il salvataggio del log
        cGlobalLoggerSaver.Dispose()
        ' Clearing the field drops the reference, so any later use of the saver fails instead of
        ' touching a disposed object.
        cGlobalLoggerSaver = Nothing

    End Sub

#End Region


#Region " Proprietà "

    Private byMinimalSeverity As enGlobalLoggerSeverity
    Public Property MinimalSeverity() As enGlobalLoggerSeverity
        Get
            Return byMinimalSeverity
        End Get
        Set(ByVal byNewSeverity As enGlobalLoggerSeverity)

            If byNewSeverity <> byMinimalSeverity Then

                byMinimalSeverity = byNewSeverity
                cGlobalLoggerSaver.SetMinimalSeverity = byNewSeverity

                ' The notice is logged at the new severity so it passes the filter that was just
                ' set.
                BaseApp.Current.GlobalLogger.AppendLine(TargetArea, byNewSeverity, BaseApp.GetStringFormat("Nuova gravità minima di registrazione: {0:X} - {1}", CByte(byNewSeverity), byNewSeverity.ToString))

                ' The global logger threshold is only ever lowered here, never raised, so
                ' listeners that need lower severities keep receiving them.
                If byNewSeverity < BaseApp.Current.GlobalLogger.MinimalSeverity Then
                    BaseApp.Current.GlobalLogger.MinimalSeverity = byNewSeverity
                    BaseApp.Current.GlobalLogger.AppendLine(TargetArea, byNewSeverity, BaseApp.GetStringFormat("Nuova gravità minima per il registro eventi globale: {0:X} - {1}", CByte(byNewSeverity), byNewSeverity.ToString))
                End If

            End If

        End Set
    End Property

    Private sTargetArea As String
    Public Property TargetArea() As String
        Get
            Return sTargetArea
        End Get
        Set(ByVal sNewArea As String)

            ' VB string comparison treats Nothing and an empty string as equal, so clearing an
            ' area that was never set neither logs anything nor touches the saver.
            If sTargetArea <> sNewArea Then

                ' Cambia l'area
                sTargetArea = sNewArea

                ' Imposta l'area sul logger per il salvataggio
                cGlobalLoggerSaver.SetTargetArea = sNewArea

                ' Registra il cambiamento di area
                BaseApp.Current.GlobalLogger.AppendLine(sNewArea, MinimalSeverity, BaseApp.GetStringFormat("Nuovo filtro per area dell'evento: {0}", sNewArea))

            End If

        End Set
    End Property

#End Region


#Region " Properties ControlBox "

    ''' <summary>
    ''' Metodo da implementare che espone tutti i controlli sulla barra del titolo del form che devono essere stylati.
    ''' Se disegno il titolo del form senza barra sarà necessario un method stub che espone tutti i controlli che mi compongono
    ''' la barra e che devono essere stylati.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region


#Region " Load"

    ''' <summary>
    ''' Carica in GUI la sessione
    ''' </summary>
    ''' <param name="rowSession">DataRow della tabella log.ImportExportLog con la sessione da caricare</param>
    ''' <returns>Un valore booleano: False se ci sono stati errori, True se tutto a buon fine</returns>
    Public Function LoadSessionFromDB(rowSession As DataRow) As Boolean

        ' Assume che non ci sia stato il caricamento
        Dim sResult As String = String.Empty

        Try

            ' Carica il contenuto del rowsession e guarda se è già caricato
            Dim iSessionID As Integer = CInt(rowSession("ID"))
            Dim dtSessionID As Date = CDate(rowSession("dtStamp"))
            ' A session stamped today may still be receiving lines, so it is always reloaded.
            ' Older sessions are reloaded only when their DS text was not filled by the partial
            ' list query.
            Dim bIsOpen As Boolean = ((dtSessionID.Day = Now.Day) And (dtSessionID.Month = Now.Month) And (dtSessionID.Year = Now.Year))
            If rowSession.IsNull("DS") Or bIsOpen Then

                ' Carica
                Using adapter As New cemfuDataSetTableAdapters.fraImportExportLogTableAdapter
                    ' Without this the fill would wipe the other sessions already listed in the
                    ' grid. FindByID then returns the refreshed row.
                    adapter.ClearBeforeFill = False
                    adapter.FillByID(dsCEM.fraImportExportLog, iSessionID)
                End Using

                ' Estrae il risultato
                rowSession = dsCEM.fraImportExportLog.FindByID(iSessionID)
                If rowSession IsNot Nothing Then
                    If Not rowSession.IsNull("DS") Then
                        sResult = rowSession("DS").ToString
                    End If
                End If

            Else
                sResult = rowSession("DS").ToString
            End If

        Catch ex As Exception
            ' Azzera in presenza di errori
            sResult = String.Empty
        Finally
            ' Visualizza il log della sessione
            txtLogSession.Text = sResult
            ' This runs even after an error, so the session box is emptied and the buttons follow
            ' the empty text.
            priEnableButtons()
        End Try

        ' Restituisce comunque un risultato
        Return Not String.IsNullOrEmpty(sResult)

    End Function

#End Region


#Region " Save "

    ''' <summary>
    ''' Salva tutto il log sul DB
    ''' </summary>
    ''' <returns>Un valore booleano: False se ci sono stati errori, True se tutto a buon fine</returns>
    Public Function SaveToDB() As Boolean

        ' Salva con tutti gli errori del caso
        Try

            ' The connection manager is supplied only on the first database save and then kept on
            ' the saver.
            If cGlobalLoggerSaver.ConnectionMan Is Nothing Then
                cGlobalLoggerSaver.ConnectionMan = BaseApp.Current.ConnectionMan
            End If

            cGlobalLoggerSaver.SaverDestination = "DB"
            Return cGlobalLoggerSaver.Save(True)

        Catch dbcex As DBConcurrencyException
            ' Assigning to the function name sets the value returned after the Catch block ends.
            SaveToDB = False
            ' Generate only records the event. The click handler shows it with Display when False
            ' comes back.
            BaseApp.Current.EventMan.Generate(13342, dbcex, BaseApp.GetStringFormat("con ID {0}", cGlobalLoggerSaver.CurrentID))
        Catch ex As Exception
            SaveToDB = False
            BaseApp.Current.EventMan.Generate(13341, ex, BaseApp.GetStringFormat("con ID {0}", cGlobalLoggerSaver.CurrentID))
        End Try

    End Function

#End Region

#Region " Dump to File "

    ''' <summary>
    ''' Salva tutto il log su un file
    ''' </summary>
    ''' <returns>Un valore booleano: False se ci sono stati errori, True se tutto a buon fine</returns>
    Public Function SaveToFile() As Boolean

        ' Inizializza i valori
        Dim sLog As String = String.Empty
        Dim sFileName As String = String.Empty
        Dim bResult As Boolean = False

        ' Carica il log
        If T1.SelectedTab Is P1 Then
            sLog = txtLog.Text
        ElseIf T1.SelectedTab Is P2 Then
            sLog = txtLogSession.Text
        End If

        If Not String.IsNullOrEmpty(sLog) Then

            ' Scegli il percorso e il file
            diaSave.FileName = String.Format("{0:yyyyMMdd-HHmmss}.LOG", cGlobalLoggerSaver.SessionDate)
            If diaSave.ShowDialog = DialogResult.OK Then
                sFileName = diaSave.FileName
            End If

            If Not String.IsNullOrEmpty(sFileName) Then

                ' Salva
                bResult = SaveToFile(sLog, sFileName)

            Else
                ' This case means no file was chosen. The other branch means there was no text on
                ' the selected tab.
                BaseApp.Current.EventMan.Generate(13344, BaseApp.GetString("selezionata"))
            End If

        Else
            BaseApp.Current.EventMan.Generate(13343, BaseApp.GetString("selezionata"))
        End If

        Return bResult

    End Function

    ''' <summary>
    ''' Salva tutto il log su un file
    ''' </summary>
    ''' <param name="sLog">il log da salvare</param>
    ''' <param name="sFileName">il percorso/file dove salvare</param>
    ''' <returns>Un valore booleano: False se ci sono stati errori, True se tutto a buon fine</returns>
    Public Function SaveToFile(ByVal sLog As String, ByVal sFileName As String) As Boolean

        ' Salva con tutti gli errori del caso
        Try

            If Not String.IsNullOrEmpty(sLog) AndAlso Not String.IsNullOrEmpty(sFileName) Then
                ' False overwrites any existing file, and Encoding.Default writes in the system
                ' ANSI code page.
                Using swFile As New IO.StreamWriter(sFileName, False, System.Text.Encoding.Default)
                    swFile.Write(sLog)
                End Using
                ' When either argument is empty nothing is written and the default False is
                ' returned.
                Return True
            End If

        Catch ex As Exception
            SaveToFile = False
            BaseApp.Current.EventMan.Generate(13341, ex, BaseApp.GetStringFormat("su file {0}", sFileName))
        End Try

    End Function

#End Region


#Region " Delete "

    ''' <summary>
    ''' Cancella TUTTE le sessioni CHECKED del log DAL DB
    ''' </summary>
    ''' <returns>Un valore booleano: False se ci sono stati errori, True se tutto a buon fine</returns>
    Public Function DeleteSessionsFromDB() As Boolean

        Try

            ' Carica l'informazione sulle sessioni da cancellare
            Dim iCount As Integer = grdSessions.CheckedObjects.Count
            ' With nothing checked the method returns True without asking the user or touching the
            ' database.
            If iCount = 0 Then
                DeleteSessionsFromDB = True
            ElseIf iCount = 1 Then
                ' The first column of the checked row is shown in the confirmation message.
                Dim sSessionID As String = CType(grdSessions.CheckedObjects(0), DataRowView).Item(0).ToString
                BaseApp.Current.EventMan.Generate(13370, sSessionID)
                DeleteSessionsFromDB = (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
            Else
                BaseApp.Current.EventMan.Generate(13371, CStr(iCount))
                DeleteSessionsFromDB = (BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
            End If

            ' Cancella in base alla richiesta dell'utente
            If DeleteSessionsFromDB Then

                ' Cancella solo se ci sono sessioni checked
                If iCount <> 0 Then

                    ' Mostra la waitwin
                    frmLoadingWaitWin.ShowWaitWin()

                    ' Marca per cancellazione tutte le sessioni checked
                    For Each objDRV As Object In grdSessions.CheckedObjects
                        Dim rowSession As DataRow = TryCast(objDRV, DataRowView)?.Row
                        If rowSession IsNot Nothing Then
                            rowSession.Delete()
                            ' Aiuta l'applicazione a rispondere
                            Application.DoEvents()
                        End If
                    Next
                    ' Salva le cancellazioni sul DB
                    Using adapter As New cemfuDataSetTableAdapters.fraImportExportLogTableAdapter
                        ' The save counts as successful only if the database reports exactly one
                        ' affected row for each checked session.
                        DeleteSessionsFromDB = (adapter.Update(dsCEM.fraImportExportLog) = iCount)
                    End Using

                    ' Pulisci la cache delle sessioni
                    iLastLogID = 0

                    ' Ripulisci con la preparazione
                    OnPrepareDataForReport(Nothing)

                End If

            Else
                BaseApp.Current.EventMan.Generate(13382) ' Niente di fatto, operazione annullata
            End If

        Catch ex As Exception
            DeleteSessionsFromDB = False
            BaseApp.Current.EventMan.Generate(13381, ex)
        Finally
            ' Chiudi la waitwin
            frmLoadingWaitWin.CloseForm()
        End Try

    End Function

    ''' <summary>
    ''' Cancella TUTTE le righe del registro eventi DAL DB
    ''' </summary>
    ''' <returns>Un valore booleano: False se ci sono stati errori, True se tutto a buon fine</returns>
    Public Function DeleteEventsFromDB() As Boolean

        Try

            ' Carica l'informazione sugli eventi da cancellare
            Dim iCount As Integer = dsCEM.fraEventLog.Rows.Count
            Dim itmResponse As enMsgBoxResult
            ' Returning from inside Try still runs the Finally, so CloseForm is called even though
            ' the wait window was never shown.
            If iCount = 0 Then
                Return True
            Else
                BaseApp.Current.EventMan.Generate(13372, CStr(iCount))
                itmResponse = BaseApp.Current.EventMan.Display
            End If

            ' Cancella in base alla richiesta dell'utente
            If itmResponse = enMsgBoxResult.Yes Then

                ' Mostra la waitwin
                frmLoadingWaitWin.ShowWaitWin()

                ' Marca per cancellazione tutti gli eventi
                For Each rowEvent As cemfuDataSet.fraEventLogRow In dsCEM.fraEventLog.Rows
                    rowEvent.Delete()
                    ' Aiuta l'applicazione a rispondere
                    Application.DoEvents()
                Next
                ' Salva le cancellazioni sul DB
                Using adapter As New cemfuDataSetTableAdapters.fraEventLogTableAdapter
                    ' Success requires the affected row count to equal the number of rows counted
                    ' before the delete.
                    DeleteEventsFromDB = (adapter.Update(dsCEM.fraEventLog) = iCount)
                End Using

                ' Pulisci la cache degli eventi
                iLastEventLogID = 0

                ' Ripulisci con la preparazione
                PrintPreviewInTab(P3)

            Else
                BaseApp.Current.EventMan.Generate(13382) ' Niente di fatto, operazione annullata
            End If

        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(13381, ex)
            Return False
        Finally
            ' Chiudi la waitwin
            frmLoadingWaitWin.CloseForm()
        End Try

    End Function

#End Region


#Region " PrintPreview "

    Public Overridable Function PrintPreviewInTab(ByVal tab As TabPage) As Boolean

        Dim bResult As Boolean = False

        Try
            ' Inizializza il gestore dei report
            If rptManager Is Nothing Then
                ' An empty localisation falls back to "it".
                rptManager = New clReportMan("EventLog", If(BaseApp.Localisation = String.Empty, "it", BaseApp.Localisation.ToLowerInvariant))
            End If

            ' Scegliere il report se non conosciamo la classe
            If rowReportClassInTab Is Nothing Then

                ' The chosen report is cached, so the user picks it only on the first preview.
                ' Later calls just reload the data and refresh.
                rowReportClassInTab = rptManager.ChooseReportExtended(Me)
                If rowReportClassInTab IsNot Nothing Then

                    ' Mostra la waitwin
                    frmLoadingWaitWin.ShowWaitWin()

                    ' Qui prende vita il preview
                    If OnPrepareDataForReport() Then

                        Dim rme As New ReportManagerParametersCancelEventArgs(rowReportClassInTab, dsCEM)
                        rptManager.Parameters = rme

                        ' Configura il controllo preview e visualizza il report
                        uPrw = CType(rptManager.PrintPreviewControl(tab), ucPreview)
                        uPrw.DisplayToolbar = True
                        bResult = True

                    Else
                        ' Annulla la cache
                        rowReportClassInTab = Nothing
                    End If

                    ' Chiudi la waitwin
                    frmLoadingWaitWin.CloseForm()

                End If

            Else

                ' Mostra la waitwin
                frmLoadingWaitWin.ShowWaitWin()

                ' The result is ignored here; the preview is refreshed with whatever data is
                ' currently loaded.
                OnPrepareDataForReport()

                ' Aggiorna SOLO la preview non l'intera app
                uPrw.RefreshReport()
                bResult = True

            End If

        Catch ex As Exception
            ' Fallito
            bResult = False
        Finally
            ' Chiudi la waitwin se aperta
            frmLoadingWaitWin.CloseForm()
        End Try

        Return bResult

    End Function

#End Region


#Region " PrepareData "

    ''' <summary>
    ''' Prepara i dati per il report attualmente selezionato nella tab
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function OnPrepareDataForReport() As Boolean
        Return OnPrepareDataForReport(rowReportClassInTab)
    End Function

    ''' <summary>
    ''' Inizializza il dataset CEM, le tabelle speciali ed assegna in modo generico il datasource
    ''' </summary>
    ''' <returns></returns>
    Public Overridable Function OnPrepareDataForReport(ByVal rowReport As DataRow) As Boolean

        ' Inizializza il risultato
        Dim bResult As Boolean = False

        Try

            ' Inizializza il dataset CEM se non è ancora stato creato
            If dsCEM Is Nothing Then dsCEM = New cemfuDataSet

            If rowReport IsNot Nothing Then

                ' Prepara la tabella del registro eventi per il relativo report
                If rowReport("NomeClasse").ToString.ToLowerInvariant = "rpteventlog" Then
                    Using adapter As New cemfuDataSetTableAdapters.fraEventLogTableAdapter
                        ' An ID of 0 means nothing is cached yet, so the full fill runs. Any other
                        ' value makes the fill incremental, appending only newer events to the
                        ' rows already held.
                        If iLastEventLogID = 0 Then
                            adapter.FillBy1000(dsCEM.fraEventLog)
                            ' When no rows come back the marker stays 0, and the next call repeats
                            ' the full fill.
                            If dsCEM.fraEventLog.Rows.Count > 0 Then iLastEventLogID = CInt(dsCEM.fraEventLog.Rows(0).Item(0))
                        Else
                            adapter.ClearBeforeFill = False
                            adapter.FillByNewEvent(dsCEM.fraEventLog, iLastEventLogID)
                        End If
                    End Using
                    bResult = True
                End If

            Else

                ' Prepara le tabelle importLog
                Using adapter As New cemfuDataSetTableAdapters.fraImportExportLogTableAdapter
                    ' The session list uses the same scheme: a full top fill first, then only logs
                    ' after the stored ID.
                    If iLastLogID = 0 Then
                        adapter.FillPartialByTop(dsCEM.fraImportExportLog)
                        If dsCEM.fraImportExportLog.Rows.Count > 0 Then iLastLogID = CInt(dsCEM.fraImportExportLog.Rows(0).Item(0))
                    Else
                        adapter.ClearBeforeFill = False
                        adapter.FillPartialByNewLog(dsCEM.fraImportExportLog, iLastLogID)
                    End If
                End Using

                ' Costruisce la grid MANUALMENTE così com'è definita nel codice ed ignorando eventuali modifiche dell'utente
                ' >> Attenzione al cablaggio della stringa del nome TableLayout
                If grdSessions.TableLayout <> "LOG.SESSIONS.MAN" Then
                    grdSessions.ColumnCheckVisible = True
                    grdSessions.ColumnIconVisible = False
                    grdSessions.ColumnRadioVisible = False
                    If grdSessions.LoadLayout("LOG.SESSIONS.MAN") Then
                        grdSessions.EmptyListMsg = BaseApp.GetString("Nessuna sessione di log registrata")
                        grdSessions.SetDataSource(dsCEM, "fraImportExportLog")
                    End If
                End If

                ' Indica che tutto è andato bene
                bResult = True

            End If

        Catch ex As Exception
            bResult = False
        End Try

        Return bResult

    End Function


#End Region

#Region " Managing Controls "

    Private Sub grdSessions_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdSessions.CustomAspectToStringConverting
        If e.Value IsNot Nothing AndAlso TypeOf e.Value Is Date Then
            e.Format = CDate(e.Value).ToString
        End If
    End Sub

    Private Sub grdSessions_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles grdSessions.SelectedIndexChanged

        ' Carica la sessione
        Dim row As DataRow = grdSessions.ObjectToDataRow
        If row IsNot Nothing Then
            LoadSessionFromDB(row)
        End If

    End Sub

    Private Sub T1_Selecting(sender As Object, e As System.Windows.Forms.TabControlCancelEventArgs) Handles T1.Selecting
        If e.Action = TabControlAction.Selecting Then
            If e.TabPage Is P1 Then
                priEnableButtons(P1)
            ElseIf e.TabPage Is P2 Then
                ' Carica l'elenco delle sessioni di log
                If Not OnPrepareDataForReport(Nothing) Then
                    ' Cancelling keeps the previous tab selected when the session list or the
                    ' preview cannot be prepared.
                    e.Cancel = True
                    priEnableButtons()
                    Exit Sub
                End If
                priEnableButtons(P2)
            ElseIf e.TabPage Is P3 Then
                If Not PrintPreviewInTab(P3) Then
                    e.Cancel = True
                    priEnableButtons()
                    Exit Sub
                End If
                priEnableButtons(P3)
            End If
        End If
    End Sub

    Private Sub comSeverity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        ' The list index is cast straight to the enum, so the combo items must stay in the same
        ' order as the enum values, starting from zero.
        MinimalSeverity = CType(comSeverity.SelectedIndex, enGlobalLoggerSeverity)
    End Sub

    ''' <summary>
    ''' The area filter applies when focus leaves the box, not on every keystroke.
    ''' </summary>
    Private Sub txtTargetArea_Validated(sender As System.Object, e As System.EventArgs) Handles txtTargetArea.Validated
        TargetArea = txtTargetArea.Text
    End Sub

    Private Sub cGlobalLoggerSaver_CustomLogEventTriggered(sender As Object, e As EventArgs(Of String))

        ' Aggiorna in tempo reale il contenuto in console
        If clThreadSafeCalls.InvokeRequired Then
            BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod1(Me, txtLog, NameOf(txtLog.AppendText), e.Value)
        Else
            txtLog.AppendText(e.Value)
        End If

    End Sub

    Private Sub txt_TextChanged(sender As Object, e As System.EventArgs) Handles txtLog.TextChanged, txtLogSession.TextChanged
        ' This check only ever enables. Once Save is on, later appends skip the recalculation.
        If Not tbrSave.Enabled AndAlso Not String.IsNullOrEmpty(CType(sender, TextBox).Text) Then
            priEnableButtons()
        End If
    End Sub

    Private Sub txtLog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLog.KeyPress

        ' funzionalità di console
        Dim sMsg As String = e.KeyChar.ToString
        ' Enter arrives as a bare carriage return and is widened to a full line break before
        ' logging.
        If sMsg = vbCr Then
            sMsg = Environment.NewLine
        End If

        ' Each keystroke goes to the global logger through Append, not AppendLine, so the
        ' characters of one line build up there. An empty area is logged under "UserInput".
        BaseApp.Current.GlobalLogger.Append(If(String.IsNullOrEmpty(TargetArea), "UserInput", TargetArea), MinimalSeverity, sMsg)

        ' Marking the key handled keeps the box from processing it. The text only shows up if it
        ' comes back through the saver callback.
        e.Handled = True
    End Sub

#End Region

#Region " ToolStrip buttons "

    Private Sub tbrSaveDB_Click(sender As System.Object, e As System.EventArgs) Handles tbrSaveDB.Click, mnuFileSaveDB.Click

        If Not SaveToDB() Then BaseApp.Current.EventMan.Display()

    End Sub

    Private Sub tbrSaveFile_Click(sender As System.Object, e As System.EventArgs) Handles tbrSaveFile.Click, mnuFileSaveFile.Click

        If Not SaveToFile() Then BaseApp.Current.EventMan.Display()

    End Sub

    Private Sub tbrConfig_Click(sender As System.Object, e As System.EventArgs) Handles tbrConfig.Click

        Using frm As New frmGlobalLoggerSettings()

            If frm.ShowDialog(Me) = DialogResult.OK Then
                BaseApp.Current.EventMan.Display()
            End If
        End Using

    End Sub

    Private Function priGenerateWelcomeMessage(ByVal cLogger As clGlobalLogger) As Boolean

        Try

            ' Messaggio di benvenuto
            cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetStringFormat("Da questo momento gli eventi di log del software con gravità pari a {0:X} - {1} o superiore saranno intercettati dalla finestra 'Registro Eventi'.", CByte(MinimalSeverity), MinimalSeverity.ToString))
            cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetString("Tramite il filtro è possibile selezionare un'area o la gravità minima degli eventi."))
            cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetString("Fai click sul pulsante 'Salva' in qualsiasi momento per salvare il log su un file o sul database."))

            Dim lLoggers As List(Of IGlobalLoggerBaseListener) = cLogger.Listeners
            ' The loop below skips this window's own saver, so the list is written out only when
            ' other listeners are registered as well.
            If lLoggers.Count > 1 Then

                ' Ci sono altri listener che registrano i log
                Dim lDump As New List(Of Object)(lLoggers.Count)
                cLogger.AppendLine(TargetArea, MinimalSeverity, BaseApp.GetString("Sono già attive altre istanze di registrazione degli eventi con le seguenti proprietà:"))
                For Each logger As IGlobalLoggerBaseListener In lLoggers
                    If logger IsNot cGlobalLoggerSaver Then
                        ' Descrivi le informazioni essenziali sui listeners agganciati
                        Dim objProp As New Dictionary(Of Object, Object) From {
                            {"ApplyFormatMask", False},
                            {"MinimalSeverity", logger.MinimalSeverity},
                            {"TargetArea", logger.TargetArea}}

                        ' These type checks are independent, so a listener that matches both adds
                        ' both sets of properties.
                        If TypeOf (logger) Is clGlobalLoggerSaver Then
                            Dim cExt As clGlobalLoggerSaver = CType(logger, clGlobalLoggerSaver)
                            objProp.Add("SaverDestination", cExt.SaverDestination)
                            objProp.Add("SaverMode", cExt.SaverMode)
                            objProp.Add("CacheLimit", cExt.BufferLimit)
                            objProp.Add("FileName", cExt.FileName)
                        End If

                        If TypeOf (logger) Is clGlobalLoggerSaverExtended Then
                            Dim cExt As clGlobalLoggerSaverExtended = CType(logger, clGlobalLoggerSaverExtended)
                            objProp.Add("CurrentID", cExt.CurrentID)
                            ' The connection string goes through the masking step before it
                            ' reaches the log.
                            If cExt.ConnectionMan IsNot Nothing Then objProp.Add("ConnectionString", priMaskConnectionString(cExt.ConnectionMan.MyConnection("clGlobalLoggerSaverExtended").ConnectionString))
                        End If
                        lDump.Add(objProp)
                    End If
                Next
                cLogger.Append(TargetArea, MinimalSeverity, lDump)

            End If

            Return True

        Catch ex As Exception
            ' Any failure stops the welcome text partway and is only reported through the return
            ' value.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Nasconde la password della stringa di connessione prima di registrarla nel log
    ''' </summary>
    Private Function priMaskConnectionString(ByVal sConnectionString As String) As String

        ' Null or empty input is returned unchanged, because the builder has nothing to parse.
        If String.IsNullOrEmpty(sConnectionString) Then Return sConnectionString

        Dim csb As New System.Data.Common.DbConnectionStringBuilder()
        csb.ConnectionString = sConnectionString
        ' DbConnectionStringBuilder matches keys without regard to case, so a key like "PWD" is
        ' replaced too. All other pairs are kept.
        For Each sKey As String In {"Password", "Pwd"}
            If csb.ContainsKey(sKey) Then csb(sKey) = "*****"
        Next
        Return csb.ConnectionString

    End Function


#End Region

#Region " Procedure "

    Private Sub priEnableButtons()
        priEnableButtons(T1.SelectedTab)
    End Sub

    ''' <summary>
    ''' On the live log tab, text allows saving both to the database and to a file. On the sessions
    ''' tab only file save is offered. bPrn is False on every tab, so print, preview, share and
    ''' export always stay disabled.
    ''' </summary>
    Private Sub priEnableButtons(ByVal page As TabPage)

        ' Inizializza/azzera tutto
        Dim bPrn As Boolean = False ' esiste un report stampabile o visualizzabile come preview?
        Dim bExp As Boolean = False ' esiste un report esportabile?
        Dim bSav As Boolean = False ' esiste del testo salvabile?

        If page Is P1 Then
            bPrn = False
            bSav = Not String.IsNullOrEmpty(txtLog.Text)
            bExp = bSav
        ElseIf page Is P2 Then
            bPrn = False
            bSav = False
            bExp = Not String.IsNullOrEmpty(txtLogSession.Text)
        ElseIf page Is P3 Then
            bPrn = False
            bSav = False
            bExp = False
        End If

        ' Abilita/Disabilita i controlli sulla toolbar e sul menu
        tbrSave.Enabled = bSav Or bExp
        tbrSaveDB.Enabled = bSav
        tbrSaveFile.Enabled = bExp

        tbrPrint.Enabled = bPrn
        tbrPrintPreview.Enabled = bPrn
        tbrShare.Enabled = bPrn
        tbrExport.Enabled = bPrn

        mnuFileSave.Enabled = bSav Or bExp
        mnuFileSaveDB.Enabled = bSav
        mnuFileSaveFile.Enabled = bExp

        mnuFilePrint.Enabled = bPrn
        mnuFilePrintPreview.Enabled = bPrn
        mnuFileShare.Enabled = bPrn
        mnuFileExport.Enabled = bPrn

    End Sub

#End Region

#Region " ISupportsEdit "

    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            If T1.SelectedTab Is P1 Then
                Return Not String.IsNullOrEmpty(txtLog.Text)
            ElseIf T1.SelectedTab Is P2 Then
                Return Not String.IsNullOrEmpty(txtLogSession.Text)
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            If T1.SelectedTab Is P1 Then
                Return Not String.IsNullOrEmpty(txtLog.Text)
            ElseIf T1.SelectedTab Is P2 Then
                Return grdSessions.CheckedObjects IsNot Nothing AndAlso grdSessions.CheckedObjects.Count > 0
            ElseIf T1.SelectedTab Is P3 Then
                Return dsCEM.fraEventLog.Rows.Count > 0
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            If T1.SelectedTab Is P1 Then
                Return Not String.IsNullOrEmpty(txtLog.Text)
            ElseIf T1.SelectedTab Is P2 Then
                Return Not String.IsNullOrEmpty(txtLogSession.Text)
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

    Public Sub Copy() Implements ISupportsEdit.Copy
        Dim objText As TextBox = Nothing
        If T1.SelectedTab Is P1 Then
            objText = txtLog
        ElseIf T1.SelectedTab Is P2 Then
            objText = txtLogSession
        End If
        If objText IsNot Nothing Then
            Dim bSelected As Boolean = False
            ' With no selection the whole text is copied, and the empty selection is restored
            ' afterwards.
            If objText.SelectionLength = 0 Then
                objText.SelectAll()
                bSelected = True
            End If
            objText.Copy()
            If bSelected Then
                objText.SelectionLength = 0
            End If
        End If
    End Sub

    Public Sub Cut() Implements ISupportsEdit.Cut

    End Sub

    Public Sub Delete() Implements ISupportsEdit.Delete
        If T1.SelectedTab Is P1 Then
            txtLog.Text = String.Empty
            ' The saver is cleared together with the box so that both are emptied at the same
            ' time.
            cGlobalLoggerSaver.Clear()
            priEnableButtons(P1)
        ElseIf T1.SelectedTab Is P2 Then
            If Not DeleteSessionsFromDB() Then
                BaseApp.Current.EventMan.Display()
                Exit Sub
            End If
            priEnableButtons(P2)
        ElseIf T1.SelectedTab Is P3 Then
            If Not DeleteEventsFromDB() Then
                BaseApp.Current.EventMan.Display()
                Exit Sub
            End If
            priEnableButtons(P3)
        End If
    End Sub

    Public Sub Paste() Implements ISupportsEdit.Paste

    End Sub

    Public Sub Redo() Implements ISupportsEdit.Redo

    End Sub

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
        If T1.SelectedTab Is P1 Then
            txtLog.SelectAll()
        ElseIf T1.SelectedTab Is P2 Then
            txtLogSession.SelectAll()
        End If
    End Sub

    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties

    End Sub

    Public Sub Undo() Implements ISupportsEdit.Undo

    End Sub

#End Region

#Region " IGlobalLoggerDumper "

    Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
        Get
            ' With an empty area and the Info severity this gives " - Info".
            Return $"{TargetArea} - {MinimalSeverity}"
        End Get
    End Property

    Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
        Get
            Return txtLog.Text
        End Get
    End Property

#End Region


End Class
End Namespace
