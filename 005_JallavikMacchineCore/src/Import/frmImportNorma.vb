Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.Framework.App
Imports Jallavik.DataObjects.Library
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.List

Namespace Import
    ''' <summary>
    ''' Import dialog built around a DataObjectCommandImpExp supplied by the caller. It listens to
    ''' the command's events and to the "Import" and "CheckFile" log areas, so that progress, errors
    ''' and conflict prompts appear in its labels.
    ''' </summary>
    Public Class frmImportNorma
        Implements IAppWinStyle
        Implements IGlobalLoggerBaseListener
        Implements IGlobalLoggerExtendedListener
        Implements IGlobalLoggerDumper

#Region "Variables"

        Protected factory As Global.Jallavik.DataObjects.Library.DataObjectFactory
        Private sSystemConfigValue As String = String.Empty

#End Region

#Region "Handlers"

        ''' <summary>
        ''' Format string with a {0} placeholder for the global progress. For example, 42 gives
        ''' "Importazione elementi in corso (42%)...".
        ''' </summary>
        Private sStatus As String = String.Empty
        Private dsDataSource As Macchine.Datasets.cemfuDataSet
        Private cmdInternalCommand As DataObjectCommandImpExp
        Private frmMessage As frmImportMessage

#Region "Events Delegate"

        Private Sub command_ExceptionThrown(ByVal sender As DataObjectCommand, ByVal e As ExceptionThrownEventArgs)
            'siamo nella routine che si occupa della gestione delle eccezioni..
            BaseApp.Current.EventMan.Generate(2702, e.Exception, New String() {InternalCommand.FileName})
            BaseApp.Current.EventMan.Display()

            ' Marks the whole import as cancelled after any exception from the command or from its
            ' progress object. Both events are routed here.
            InternalCommand.OperationState = enImpExpOperationState.Aborted
        End Sub

        ''' <summary>
        ''' DoEvents before and after lets the form repaint and handle pending clicks while the
        ''' command runs. priImporta disables buOk before Execute, so these calls cannot start a
        ''' second import.
        ''' </summary>
        Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Legge lo stato globale attuale dell'operazione di import e-o export
            ' e se necessario, cambia lo stato del controllo

            Windows.Forms.Application.DoEvents()
            Select Case InternalCommand.OperationState

                Case enImpExpOperationState.Aborted

                    ' Event 2704 is displayed only if Generate returns True.
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Operazione di importazione annullata."))
                    If BaseApp.Current.EventMan.Generate(2704) Then BaseApp.Current.EventMan.Display()

                Case enImpExpOperationState.CheckFile

                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Controllo validità del file {0}...", txtFileName.Text))

                Case enImpExpOperationState.Completed
                    If Not InternalCommand.IsSimulation Then
                        BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Importazione effettuata con successo."))
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("La simulazione dell'importazione è stata completata con successo."))
                    End If

                Case enImpExpOperationState.ProcessingData
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Importazione elementi in corso..."))

                Case enImpExpOperationState.ProcessingFile
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Salvataggio elementi in corso..."))

                Case enImpExpOperationState.ProcessingFile
                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Caricamento del file {0}...", txtFileName.Text))

                ' Resets the labels and the icon to the state before a file is chosen.
                Case enImpExpOperationState.SubNew
                    labProgresso.Text = BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                    labFileError.Text = BaseApp.GetString("Nessun file selezionato.")
                    picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)
            End Select
            Windows.Forms.Application.DoEvents()
        End Sub

        Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)
            'Eseguilo l'aggiornamento e poi continua

            Windows.Forms.Application.DoEvents()
            If InternalCommand.OperationState = enImpExpOperationState.ProcessingData Then
                ' Progress lines are logged only in the Importing state. Saving and other states
                ' update the bar only.
                BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, String.Format(sStatus, InternalCommand.Progress.GlobalProgress))
            End If

            proProgresso.Value = CInt(InternalCommand.Progress.GlobalProgress)
            'Do evts
            Windows.Forms.Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Asks the user how to resolve one conflict between the file and the database. The dialog
        ''' is preset with the proposed UserFeedback.
        ''' </summary>
        Private Sub command_RequestUserFeedBack(ByVal sender As System.Object, ByVal e As Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs)

            FormMessage.UserFeedback = e.UserFeedBack

            'Imposta i dati di origine e di destinazione di questo messaggio
            FormMessage.Init(e.ExternalData, e.DatabaseData)

            'Ricevuto il feed back lo passa alla routine di export
            If FormMessage.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                e.SkipFeedBack = FormMessage.SkipWindows
                e.UserFeedBack = FormMessage.UserFeedback
            Else
                ' Any result other than OK cancels the whole operation, not just this record.
                InternalCommand.OperationState = enImpExpOperationState.Aborted
                InternalCommand.Canceled = True
            End If

            ' The conflict is logged whether the user confirmed or cancelled.
            priLogOverWrite(e)
        End Sub

#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Property che rappresenta il dataset lasciato al chiamante
        ''' su cui scrivere i dati che sono stati esportati ed eventualmente modificati 
        ''' da questa form.
        ''' In import invece devono essere inseriti i dati che devono essere importati.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(False), System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property DataSource() As Macchine.Datasets.cemfuDataSet
            Get
                ' Created on first access. FormClosed disposes it and sets it to Nothing, so
                ' access after closing gets a new empty dataset.
                If dsDataSource Is Nothing Then dsDataSource = New Macchine.Datasets.cemfuDataSet
                Return dsDataSource
            End Get
        End Property

        ''' <summary>
        ''' La proprietà restituisce un oggetto comando per l'importazione. 
        ''' Dopo aver fatto le opportune modifiche a piacere, è possibile richiamare
        ''' il metodo Import dell'oggetto e passargli il dataset da importare. In questo metodo
        ''' non vengono effettuate modifiche sostanziali all'oggetto, ma serve per cotrollare che l'oggetto sia 
        ''' pronto all'importazione
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(False), System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property InternalCommand() As DataObjectCommandImpExp
            Get
                ' Nothing in design mode, because the constructor skips the assignment there.
                Return cmdInternalCommand
            End Get
        End Property

        <System.ComponentModel.Browsable(False), System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Protected ReadOnly Property FormMessage() As frmImportMessage
            Get
                ' One instance is created on first use and reused for every conflict of every
                ' import run by this form.
                If frmMessage Is Nothing Then frmMessage = New frmImportMessage()
                Return frmMessage
            End Get
        End Property

#End Region

#Region "Methods"

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Riempie il datset esterno con la lista delle 
        ''' norme contenute nel file passato all'oggetto comando.
        ''' Poi riempe la grid con la lista dedei record disponibili.
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub priPreview()

            ' Rebuilds the preview for the file in txtFileName. The steps run in order: clear the
            ' logs, disable OK, the config button and the grid, then load, check the version and
            ' fill the grid.
            Dim enVersion As enCheckFileVersion
            Dim strVersion As String = "CEM"

            Try

                'azzera ciò che c'è da azzerare
                BaseApp.Current.GlobalLogger.Clear("CheckFile")
                ' Clearing the logs runs clearLogHandler, which blanks labFileError, labProgresso
                ' and DumpContent.
                BaseApp.Current.GlobalLogger.Clear("Import")

                'disabilita pulsante OK
                buOk.Enabled = False

                'Disabilita pulsante import config
                buImportConfig.Enabled = False

                'Azzera la preview
                grdPreview.SetDataSource(Nothing, String.Empty)
                grdPreview.Enabled = False
                grdPreview.SelectedIndex = -1

                'assegna al dataset esterno di import un nuovo dataset che conterrà i dati NON FORMATTATI 
                'estratti dal file importato . Serve in 2 passaggi

                '1 - per la preview
                '2 - come dataset importato che deve mantenre tutte le tabelle anche figlie
                InternalCommand.dsExternal = New Macchine.Datasets.cemfuDataSet()

                'Imposta le FileName per l'oggetto di importa/esporta 
                InternalCommand.FileName = txtFileName.Text

                labPreview.Text = BaseApp.GetString("Scegliere una norma da importare:")

                'Visto che c'è un oggetto dati, ci riempie il dataset...
                If InternalCommand.LoadFile() Then

                    'Check the file version
                    If Me.DataSource.fraVersione.Rows.Count = 0 Then
                        ' The version table is read from the database only once per DataSource, on
                        ' the first preview. Later previews reuse the loaded rows.
                        Using ad As New Macchine.Datasets.cemfuDataSetTableAdapters.fraVersioneTableAdapter
                            'Riempie il dataset DALL'ADAPTER
                            ad.Fill(DataSource.fraVersione)
                        End Using
                    End If

                    'Controlla la versione del file: dal file letto prima
                    enVersion = InternalCommand.CheckVersion(DataSource, strVersion)

                    ' This test depends on the order of the enum: every value below Wrong
                    ' (VersionOK, OutOfDate, MajorVersion) is accepted. A new member must be
                    ' placed on the correct side of Wrong.
                    If enVersion < enCheckFileVersion.Unknown Then

                        ' Visibility is decided in Load from the system configuration. A hidden
                        ' button is never enabled.
                        If buImportConfig.Visible Then buImportConfig.Enabled = True

                        'Carica i dati sulla grid di preview definendo il datamember        
                        grdPreview.SetDataSource(InternalCommand.dsExternal, "Norma")
                        ' If the file has no norms, the grid and OK stay disabled.
                        If grdPreview.Items.Count > 0 Then
                            'Abilita la griglia
                            grdPreview.Enabled = True
                            'Aspetta di scegliere un record prima di importare

                            labPreview.Text = String.Format(BaseApp.GetString("Scegliere una norma da importare. In totale il file contiene {0} elementi."), InternalCommand.Progress.ItemCount)
                            If enVersion = enCheckFileVersion.SameVersion Then
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetString("Il file è valido."))
                            ElseIf enVersion = enCheckFileVersion.PreviousVersion Then
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Il file è valido, ma è stato generato da una vecchia versione."))
                            ElseIf enVersion = enCheckFileVersion.NextVersion Then
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Warning, BaseApp.GetStringFormat("Il file è stato generato da una versione successiva: alcune funzioni potrebbero non essere disponibili! {0}" & _
                                                                                                                        "Fai click sul pulsante 'Dettagli' per maggiori informazioni.", Environment.NewLine))
                                ' AppendLine above also reaches logHandler, which appends to
                                ' DumpContent. This assignment replaces that text, so Details
                                ' shows only the list of unavailable functions. strVersion holds
                                ' whatever CheckVersion left in it.
                                DumpContent = BaseApp.GetStringFormat("Funzioni non disponibili: {0}{1}", Environment.NewLine, strVersion)

                            End If
                            labProgresso.Text = BaseApp.GetString("Scegliere una norma dall'elenco per iniziare l'importazione.")

                        Else
                            'Se non ci sono norme esci con un avviso
                            BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Questo file non contiene alcuna norma."))
                            labProgresso.Text = BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                        End If

                        ' The result is ignored. For this key the dialog has no Cancel button.
                        priShowMessage("CEM464.import:config.CheckVersion.Message")

                    Else ' Wrong version
                        BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Il formato o la versione del file non è valido."))
                    End If

                Else 'Non è riuscito a caricare il file

                    'Set status
                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Non è stato possibile caricare il file."))

                End If

                'Azzeramento della progress
                proProgresso.Value = 0

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Critical, BaseApp.GetString("Si è verificata un'eccezione non prevista."))
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

        End Sub

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Importa i dati effettuando tutte le opportune conversioni
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Function priImporta() As Boolean

            ' Returns True only when the norm import ran to the end without an exception. It
            ' returns False when the pre-import message is declined or no row is selected.
            Dim bOk As Boolean = False
            Dim guiNormaID As Guid = Guid.Empty

            Try

                ' This is the only message shown with a Cancel button. Declining it skips the
                ' import, but Finally still runs.
                If priShowMessage("CEM464.import:config.Execute.Message") Then

                    'Imposta l'ID della norma da importare
                    If grdPreview.SelectedIndex >= 0 Then guiNormaID = grdPreview.SelectedGUID

                    'Funzioni ! ...
                    'Imposta il valore della chiave della tabella da importare
                    If guiNormaID <> Guid.Empty Then

                        InternalCommand.KeyValue = guiNormaID

                        'Cambia lo stato
                        buOk.Enabled = False

                        ' Execute runs synchronously, and the progress, state and feedback events
                        ' arrive in the handlers above while it runs.
                        CType(factory.Create("Norma"), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet)).Execute(DataSource, InternalCommand)


                        'verifica se una o più norme si compongono di almeno un allegato RTF e almeno un BLOB
                        If InternalCommand.dsExternal IsNot Nothing Then
                            ' BLOBs and RTF attachments are imported only when both tables exist
                            ' and both have rows. If only one of them has rows, neither is
                            ' imported.
                            If InternalCommand.dsExternal.Tables.Contains("fraBLOB") AndAlso InternalCommand.dsExternal.Tables.Contains("relRTFAllegato") Then
                                If InternalCommand.dsExternal.Tables("fraBLOB").Rows.Count > 0 AndAlso InternalCommand.dsExternal.Tables("relRTFAllegato").Rows.Count > 0 Then
                                    'inserisce i blob
                                    If Not InternalCommand.Canceled Then
                                        Dim fp As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = CType(factory.Create("fraBLOB"), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
                                        InternalCommand.ChildTables.Clear()
                                        InternalCommand.ChildTables.Add("fraBLOB")
                                        InternalCommand.ChildTables.Add("Statistiche")
                                        ' The follow-up steps clear KeyValue and replace
                                        ' ChildTables. After an import the command no longer holds
                                        ' the norm key, and the Norma step does not reset
                                        ' ChildTables here.
                                        InternalCommand.KeyValue = Nothing
                                        fp.Execute(DataSource, InternalCommand)
                                    End If

                                    'Inserisce gli allegati RTF
                                    If Not InternalCommand.Canceled Then
                                        Dim fp As Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = CType(factory.Create("relRTFAllegato"), Global.Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
                                        InternalCommand.ChildTables.Clear()
                                        InternalCommand.ChildTables.Add("relRTFAllegato")
                                        InternalCommand.ChildTables.Add("Statistiche")
                                        InternalCommand.KeyValue = Nothing
                                        fp.Execute(DataSource, InternalCommand)
                                    End If
                                End If
                            End If
                        End If

                        ' bOk is True even when the user cancelled a conflict during Execute.
                        ' buOk_Click checks OperationState separately before it reports success.
                        bOk = True

                    End If

                End If

            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                bOk = False

            Finally
                ' Runs on every path, including a declined message or no selection. It re-enables
                ' OK and asks the calling form to reload.
                If bOk Then
                    priShowMessage("CEM464.import:config.Execute.Finally.Message")
                End If
                buOk.Enabled = True

                'forza il reload del form chiamante se c'è
                FormManager.FormManager.Current.OnReload()

            End Try

            Return bOk

        End Function

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Gestisce l'apparizione di un messaggio prima dell'elaborazione
        ''' principale del pulsante OK
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Function priShowMessage(ByVal sKey As String) As Boolean

            ' Returns True without showing anything when there is no command or no message is
            ' configured for sKey.
            Dim bOK As Boolean = True
            Dim strMsg As String

            If Not InternalCommand Is Nothing Then

                strMsg = InternalCommand.ImportConfig(sKey)

                If Not String.IsNullOrEmpty(strMsg) Then
                    Dim f As Framework.UI.frmMsgBoxExtraInfo

                    ' Cancel is shown only for the Execute key. For other keys the result matters
                    ' only if the user closes the dialog.
                    f = New Framework.UI.frmMsgBoxExtraInfo With {.Info = strMsg, .ReadOnlyInfo = True, .CancelVisible = (sKey = "CEM464.import:config.Execute.Message")}

                    bOK = (f.ShowDialog(Me) = DialogResult.OK)
                    f.Dispose()

                End If

            End If

            Return bOK

        End Function

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Forza il log nel caso di una sovrascrittura con evento
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub priLogOverWrite(ByVal e As Global.Jallavik.DataObjects.Library.Events.RequestUserFeedBackEventArgs)

            Dim strText As String

            Try

                ' The string is built only when the logger keeps Debug messages. This assumes
                ' lower severities are more verbose.
                If BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGDebug Then
                    ' ExternalData and DatabaseData are read as dictionaries with "Table" and "CI"
                    ' keys. Any other shape throws and is swallowed below, so logging never
                    ' interrupts the conflict flow.
                    strText = String.Format("{0} '{1}' ---> {2} '{3}' : {4}", CType(e.ExternalData, Dictionary(Of String, Object))("Table").ToString, CType(e.ExternalData, Dictionary(Of String, Object))("CI").ToString, CType(e.DatabaseData, Dictionary(Of String, Object))("Table").ToString, CType(e.DatabaseData, Dictionary(Of String, Object))("CI").ToString, e.UserFeedBack.ToString)
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.DBGDebug, strText)
                End If

            Catch ex As Exception
                'Do nothing
            End Try

        End Sub

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Forza l'azzeramento del dataset
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub frmImportNorma_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

            ' The command outlives the form, so every handler added in the constructor is removed
            ' here. Otherwise the command would keep calling this closed form.
            If Not dsDataSource Is Nothing Then
                dsDataSource.Dispose()
                dsDataSource = Nothing
            End If

            'Unsubscribe to object and tabeles events

            RemoveHandler InternalCommand.ExceptionThrown, AddressOf command_ExceptionThrown
            RemoveHandler InternalCommand.OperationStateChanged, AddressOf command_OperationStateChanged
            RemoveHandler InternalCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack

            'Importazione
            RemoveHandler InternalCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
            RemoveHandler InternalCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

            'Unsubscribe to global logger
            BaseApp.Current.GlobalLogger.UnSubscribe(Me)

            'Dereference delegates
            deleLogClearedDelegate = Nothing
            ' Cleared only after UnSubscribe, so the logger never reads a Nothing delegate while
            ' still subscribed.
            deleLogEventTriggeredDelegate = Nothing

        End Sub

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Aggiorna le info utente di default
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub frmImportNorma_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

            'inizializza la visibilità del pulsante avanzate
            buImportConfig.Visible = (sSystemConfigValue = "ALL") Or (sSystemConfigValue = "IMP")

            'carica il layout di lista per l'anagrafica Norme
            grdPreview.ColumnCheckVisible = False
            ' Overrides the designer values before the saved layout is loaded.
            grdPreview.ColumnRadioVisible = True
            grdPreview.ColumnIconVisible = True
            grdPreview.LoadLayout("NORMA.MAN", True)

        End Sub

#End Region

#Region "Constructor"

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Crea un'istanza della classe
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Public Sub New(ByVal refCommand As DataObjectCommandImpExp)

            'Chiamata richiesta da Progettazione Windows Form.
            InitializeComponent()

            ' The whole setup is skipped in design mode, where there is no application context and
            ' no command.
            If Not BaseApp.DesignMode Then

                'localizza il form
                BaseApp.FixDefaultFont(Me.Controls)

                'Stile far west
                If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

                'Create delegates first
                deleLogClearedDelegate = AddressOf clearLogHandler
                deleLogEventTriggeredDelegate = AddressOf logHandler

                'Subscribe to the main logger
                BaseApp.Current.GlobalLogger.Subscribe(Me)

                ' An empty value for the current user falls back to the system user. Only "ALL" or
                ' "IMP" make the advanced config button visible.
                sSystemConfigValue = If(String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"), clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"))

                'Riferimento interno al comando di Import/Export
                cmdInternalCommand = refCommand

                'Registra gli eventi passati al comando principale
                AddHandler InternalCommand.ExceptionThrown, AddressOf command_ExceptionThrown
                AddHandler InternalCommand.OperationStateChanged, AddressOf command_OperationStateChanged
                AddHandler InternalCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack

                'Capture command progress events
                AddHandler InternalCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                AddHandler InternalCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                'Set comand Import vs Export
                InternalCommand.isCompress = True

                'Inizializza la grid
                grdPreview.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
                grdPreview.AllowWordWrap = False

                'imposta l'help
                hlpProv.HelpNamespace = BaseApp.HelpFile

                'Filtro di ricerca files.. 
                diaOpen.Filter = BaseApp.Current.GetDialogFilter("IMPNOR")

                'Label  status
                sStatus = BaseApp.GetString("Importazione elementi in corso ({0}%)...")

                'imposta filtro e path iniziale
                diaOpen.FilterIndex = 1

                'setup open files: Metodo semplicistico
                diaOpen.AddExtension = True
                diaOpen.FileName = String.Empty

                'inizializza immagine errore preview
                picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)

                If factory Is Nothing Then
                    ' The factory creates the "Norma", "fraBLOB" and "relRTFAllegato" data objects
                    ' used by priImporta.
                    factory = New Global.Jallavik.DataObjects.Library.DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
                End If

            End If

        End Sub

#End Region

#Region "Interface Implementation"

#Region "IAppWinStyle"

        Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
            Get
                Return New Control() {panTitolo}
            End Get
        End Property

#End Region

#Region "IGlobalLoggerBase"

        Private deleLogClearedDelegate As EventHandler(Of Jallavik.Framework.EventArgs(Of String)) = Nothing
        Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing

        Public ReadOnly Property LogClearedDelegate() As EventHandler(Of Jallavik.Framework.EventArgs(Of String)) Implements IGlobalLoggerBaseListener.LogClearedDelegate
            Get
                Return deleLogClearedDelegate
            End Get
        End Property

        Public ReadOnly Property MinimalSeverity() As enGlobalLoggerSeverity Implements IGlobalLoggerBaseListener.MinimalSeverity
            Get
                Return BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        ''' <summary>
        ''' Semicolon-separated list of areas. logHandler and clearLogHandler act only on
        ''' "CheckFile" and "Import".
        ''' </summary>
        Public ReadOnly Property TargetArea() As String Implements IGlobalLoggerBaseListener.TargetArea
            Get
                Return "Import;CheckFile"
            End Get
        End Property

#End Region

#Region "IGlobalLoggerExtended"

        Public ReadOnly Property LogEventTriggeredDelegate() As Jallavik.Framework.Core.Log.ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return deleLogEventTriggeredDelegate
            End Get
        End Property

#End Region

#Region "IGlobalLoggerDumper"

        Private sDumpContent As String = String.Empty

        Public ReadOnly Property DumpTitle() As String Implements IGlobalLoggerDumper.DumpTitle
            Get
                ' Example: "Import;CheckFile - Debug" when the logger's minimal severity is Debug.
                Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
            End Get
        End Property

        ''' -----------------------------------------------------------------------------
        ''' <summary> 
        ''' Wrap the property setter in order to enable or disable detail button
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Property DumpContent() As String Implements IGlobalLoggerDumper.DumpContent
            Get
                Return sDumpContent
            End Get
            Protected Set(ByVal Value As String)

                sDumpContent = Value
                ' An empty dump disables Details. Any text enables it.
                buDetail.Enabled = Not String.IsNullOrEmpty(sDumpContent)

            End Set
        End Property

#End Region

#End Region

#Region "Event Handlers"

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Add an handler to clear the actual status into the log
        '''  
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub clearLogHandler(ByVal sender As Object, ByVal e As Jallavik.Framework.EventArgs(Of String))

            'Clear the actual error and the related dump
            DumpContent = String.Empty

            ' Clearing either area empties the whole DumpContent, not only that area's text.
            If e.Value = "CheckFile" Then

                labFileError.Text = String.Empty

            ElseIf e.Value = "Import" Then

                labProgresso.Text = String.Empty

            End If

        End Sub

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Add an handler to manage the real time display of the log into the button label
        '''  
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub logHandler(ByVal sender As Object, ByVal e As ExtendedLogEventArgs)

            'Accumulate all the log text
            DumpContent = DumpContent & e.Text

            ' Every message is added to the dump, but only Notice or higher updates the labels.
            If e.Severity >= enGlobalLoggerSeverity.Info Then

                'Force the refresh in order to display correctly the output, but only if in the right tab page
                Windows.Forms.Application.DoEvents()

                'Extract the text
                Dim saCuttedMsg As String() = e.Text.Split(CType(Environment.NewLine, Char()), 2, StringSplitOptions.RemoveEmptyEntries)

                ' Empty log text gives an empty array, which is skipped here. Otherwise element 0
                ' is the text before the first CR or LF, so only the first line reaches a label.
                If Not saCuttedMsg Is Nothing AndAlso saCuttedMsg.Length > 0 Then

                    If e.TargetArea = "CheckFile" Then
                        'Change the image of the error and the text of the first line
                        picFileError.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                        labFileError.Text = saCuttedMsg(0)

                    ElseIf e.TargetArea = "Import" Then
                        'Display the text
                        labProgresso.Text = saCuttedMsg(0)

                    End If

                End If

                'Refresh
                Windows.Forms.Application.DoEvents()

            End If

        End Sub

        Private Sub buBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBrowse.Click

            If diaOpen.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(diaOpen.FileName) Then

                txtFileName.Text = diaOpen.FileName

                ' FilterIndex is 1-based. The first entry of the "IMPNOR" filter must be the
                ' compressed format.
                If diaOpen.FilterIndex = 1 Then
                    InternalCommand.isCompress = True
                Else
                    InternalCommand.isCompress = False
                End If

                ' Every new pick discards the previous preview and selection.
                priPreview()

            End If

        End Sub

        ''' <summary>
        ''' buOk carries DialogResult.OK from the designer, so a modal dialog closes after this
        ''' handler returns, whatever priImporta returned.
        ''' </summary>
        Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click

            Dim bOk As Boolean = priImporta()

            ' Success event 2701 is raised only when the import returned True and was not
            ' cancelled.
            If InternalCommand.OperationState <> enImpExpOperationState.Aborted Then
                If bOk AndAlso BaseApp.Current.EventMan.Generate(2701) Then BaseApp.Current.EventMan.Display()
            End If

        End Sub

        Private Sub buCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCancel.Click

            ' buCancel also carries DialogResult.Cancel from the designer, so a click closes a
            ' modal dialog in any state. This handler only adds the cancel flags while importing.
            If InternalCommand.OperationState = enImpExpOperationState.ProcessingData Then
                InternalCommand.Canceled = True
                InternalCommand.OperationState = enImpExpOperationState.Aborted
            End If

        End Sub

        Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click

            Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))

        End Sub

        Private Sub grdPreview_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdPreview.SelectedIndexChanged

            ' SelectedIndex -1 means no row, so OK stays disabled until the user picks a norm.
            buOk.Enabled = grdPreview.SelectedIndex <> -1

        End Sub

        Private Sub cheSimulation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheSimulation.CheckedChanged

            ' Applied to the command at once, so a later click on OK runs in the mode shown on the
            ' button.
            InternalCommand.IsSimulation = cheSimulation.Checked

            labAvvisoSimulato.Visible = InternalCommand.IsSimulation

            If InternalCommand.IsSimulation Then
                buOk.Text = BaseApp.GetString("&Simula")
            Else
                buOk.Text = BaseApp.GetString("&Importa")
            End If

        End Sub

        ''----------------------------------------------------------------
        ''' <summary>
        ''' Apre un form di configurazione avanzata del comando di esportazione
        ''' </summary>
        ''' <remarks>         
        ''' </remarks>
        ''' -------------------------------------------------------------
        Private Sub buImportConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buImportConfig.Click

            Dim strVal As String
            Dim f As frmSubExpImpAboutConfig
            Dim sWhere As String
            Dim drList() As DataRow
            Dim strComps() As String
            Dim iComp As Integer
            Dim strName As String
            Dim strDefaultVal As String
            Dim drDett As DataRow
            Dim strName1 As String
            Dim strValue1 As String
            Dim d As Dictionary(Of String, String)

            'Get la configurazione dell'utente 
            If Not InternalCommand Is Nothing Then

                ' "*" returns a comma-separated list of key names. Each key is then read
                ' separately.
                strVal = InternalCommand.ImportConfig("*")

                'istanzia il form
                f = New frmSubExpImpAboutConfig
                f.SetUnCheckAsStringEmpty = True
                f.Text = buImportConfig.Text
                'aggiorna la visibilità dell'avviso configurazione disabilitata
                f.TitleWin = String.Format(f.TitleWin, buImportConfig.Text, BaseApp.GetString("Importare").ToLower, BaseApp.GetString("Importati da").ToLower)

                'Inizializza con le variabili di ambiente
                If Not String.IsNullOrEmpty(strVal) Then
                    strComps = strVal.Split(","c)
                    For iComp = 0 To strComps.Length - 1
                        strName = strComps(iComp)
                        ' Empty names from doubled commas are skipped, and keys with no value are
                        ' left out of the global scope.
                        If Not String.IsNullOrEmpty(strName) Then
                            strDefaultVal = InternalCommand.ImportConfig(strName)
                            If Not String.IsNullOrEmpty(strDefaultVal) Then f.GlobalScope.Add(strName, strDefaultVal)
                        End If
                    Next
                End If

                'Adesso le policy dell'utente
                sWhere = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "
                ' Reads the user's saved rows whose Dato contains export:config or import:config.
                drList = clUtente.CurrentUser.EsportaConfigurazione(sWhere, DataViewRowState.None)
                If Not drList Is Nothing AndAlso drList.Length > 0 Then
                    For Each drDett In drList
                        strName1 = If(drDett.IsNull("Dato"), String.Empty, drDett.Item("Dato").ToString.Trim)
                        strValue1 = If(drDett.IsNull("Valore"), String.Empty, drDett.Item("Valore").ToString.Trim)
                        ' Names and values are trimmed. A row with either one empty is ignored.
                        If Not String.IsNullOrEmpty(strName1) AndAlso Not String.IsNullOrEmpty(strValue1) Then f.UserScope.Add(strName1, strValue1)
                    Next
                End If

                If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    'Imposta la variabile globale
                    d = f.SelectedScope

                    'Set the configuration parameter temporary into the memory
                    For Each kv As KeyValuePair(Of String, String) In d
                        InternalCommand.ImportConfig(kv.Key) = kv.Value
                    Next

                End If
                f.Dispose()

            End If

        End Sub

        Private Sub buDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDetail.Click

            Dim nf As Framework.UI.frmMsgBoxExtraInfo

            If Not String.IsNullOrEmpty(DumpContent) Then


                nf = New Framework.UI.frmMsgBoxExtraInfo With {.Info = DumpContent, .ReadOnlyInfo = True, .CancelVisible = False}

                nf.ShowDialog()
                nf.Dispose()

            End If

        End Sub

#End Region

    End Class
End Namespace
