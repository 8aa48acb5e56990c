Option Explicit On
Option Infer Off

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.UI.Wizard
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.IO
Imports System.Text

Namespace Jallavik.Framework.Data.Sql
    Partial Public Class frmWizardRestoreDB
        ''' <summary>
        ''' Created in the constructor and passed to the browse dialog, so the dialog and the
        ''' restore both work against the same instance.
        ''' </summary>
        Private cEngine As clRANU
        ''' <summary>
        ''' Created on the first fill and reused; later fills only rebind it to the new content.
        ''' </summary>
        Private bsHeader As BindingSource
        ''' <summary>
        ''' Testo dei requisiti preliminari.
        ''' </summary>
        Private sRequirements As String = String.Empty
        ''' <summary>
        ''' Indirizzo (IP, nome macchina o istanza) dell'origine dati del server SQL coinvolto.
        ''' </summary>
        Private sDataSource As String = String.Empty
        ''' <summary>
        ''' Nome completo (incluso il percorso) del file .mdf coinvolto nella connessione interna.
        ''' </summary>
        Private sAttachDBFileName As String = String.Empty
        ''' <summary>
        ''' Nome del database specifico del server SQL coinvolto.
        ''' </summary>
        Private sInitialCatalog As String = String.Empty
        ''' <summary>
        ''' Percorso completo del file dei backup.
        ''' </summary>
        Private sSetDevice As String = String.Empty
        ''' <summary>
        ''' Numero del backup set da analizzare, a partire da uno.
        ''' </summary>
        Private iSetNumber As Integer = 0
        ''' <summary>
        ''' Reset to Unknown at the start of every restore attempt, so a status from an earlier
        ''' attempt is never read after a new one begins.
        ''' </summary>
        Private byLastStatus As enRANUActionStatus
        ''' <summary>
        ''' Delegato da invocare all'apertura.
        ''' </summary>
        Private deleOpening As EventHandler(Of EventArgs)
        ''' <summary>
        ''' Delegato da invocare alla chiusura.
        ''' </summary>
        Private deleClosing As EventHandler(Of EventArgs)
        ''' <summary>
        ''' Delegato da invocare alla richiesta di aiuto.
        ''' </summary>
        Private deleHelping As EventHandler(Of EventArgs(Of String))
        ''' <summary>
        ''' Delegato da invocare prima dell'operazione.
        ''' </summary>
        Private deleBeforeAction As EventHandler(Of CancelEventArgs)
        ''' <summary>
        ''' Delegato da invocare dopo l'operazione.
        ''' </summary>
        Private deleAfterAction As EventHandler(Of EventArgs(Of enRANUActionStatus))
    #Region " Implements"
        ''' <summary>
        ''' Ripristina un database del server SQL in uso.
        ''' </summary>
        ''' <returns>Ritorna True se l'operazione è avvenuta con successo. In questo caso la proprietà <see cref="LastStatus"/> assume il valore corrispondente. In caso contrario, ritorna False e la proprità <see cref="LastStatus"/> assume il valore <see cref="enRANUActionStatus.Unknown"/>.</returns>
        Public Function RestoreDatabase() As Boolean
            ' A status left over from a previous attempt must not survive if this attempt stops
            ' before the engine answers.
            byLastStatus = enRANUActionStatus.Unknown
            Dim bTmpResult As Boolean = True

            cEngine.SetDevice = SetDevice
            cEngine.SetNumber = SetNumber
            ' LocalDB sources never get the default-backup prompt. The same case-sensitive
            ' "(LocalDB)" test appears in pagSource_Show and buBrowseServer_Click, and all three
            ' must agree. DataSource is filled only when the requirements page is shown; until
            ' then it is empty and counts as external.
            cEngine.AskTryDefault = Not DataSource.Contains("(LocalDB)")
            byLastStatus = cEngine.RestoreDatabase()
            Select Case byLastStatus
                Case enRANUActionStatus.OK
                    infoFinish.PageTitle = BaseApp.GetString("Operazione conclusa con successo!")
                    infoFinish.PageText = BaseApp.GetStringFormat("L'operazione di ripristino è terminata senza problemi.{0}Prima di accedere al database, sarà necessario eseguire nuovamente l'accesso col proprio utente.", Environment.NewLine)
                ' Failed still returns True, so the finish page opens with the failure text, and
                ' Back stays enabled there for another try.
                Case enRANUActionStatus.Failed
                    infoFinish.PageTitle = BaseApp.GetString("Operazione fallita")
                    infoFinish.PageText = BaseApp.GetStringFormat("Si sono verificati uno o più errori che hanno impedito di effettuare il ripristino.{0}È possibile tornare indietro e riprovare con un altro percorso. Per maggiori informazioni sulla natura dell'errore, consulta il log generato dal software.", Environment.NewLine)
                ' Any other status leaves the finish texts as they are and returns False, which
                ' keeps the wizard on the source page.
                Case Else
                    bTmpResult = False
            End Select

            Return bTmpResult
        End Function
    #End Region

    #Region " Public/Protected Properties"
        ''' <summary>
        ''' Testo dei requisiti preliminari.
        ''' </summary>
        Public ReadOnly Property Requirements As String
            Get
                Return sRequirements
            End Get
        End Property
        ''' <summary>
        ''' Indirizzo (IP, nome macchina o istanza) dell'origine dati del server SQL coinvolto.
        ''' </summary>
        Public ReadOnly Property DataSource As String
            Get
                Return sDataSource
            End Get
        End Property
        ''' <summary>
        ''' Nome completo (incluso il percorso) del file .mdf coinvolto nella connessione interna.
        ''' </summary>
        Public ReadOnly Property AttachDBFileName As String
            Get
                Return sAttachDBFileName
            End Get
        End Property
        ''' <summary>
        ''' Nome del database specifico del server SQL coinvolto.
        ''' </summary>
        Public ReadOnly Property InitialCatalog As String
            Get
                Return sInitialCatalog
            End Get
        End Property
        ''' <summary>
        ''' Percorso completo dell'unità fisica: nome del file o indirizzo di rete alla risorsa condivisa.
        ''' </summary>
        Public Property SetDevice As String
            Get
                Return sSetDevice
            End Get
            Protected Set(ByVal sValue As String)
                ' The text box is read-only, so this setter is the only way the shown path
                ' changes.
                sSetDevice = sValue
                txtSetDevice.Text = sSetDevice
            End Set
        End Property
        ''' <summary>
        ''' Numero del backup set da ripristinare, a partire da uno, oppure zero per indicare l'ultimo backup set.
        ''' </summary>
        Public Property SetNumber As Integer
            Get
                Return iSetNumber
            End Get
            Set(ByVal iValue As Integer)
                ' No range check here: zero means the last set, n means the nth set counting from
                ' one, and the value goes to the engine unchanged.
                iSetNumber = iValue
            End Set
        End Property
        ''' <summary>
        ''' Ultimo codice d'errore assunto. Valore di default: <see cref="enRANUActionStatus.Unknown"/>.
        ''' </summary>
        Public ReadOnly Property LastStatus As enRANUActionStatus
            Get
                Return byLastStatus
            End Get
        End Property
        ''' <summary>
        ''' Definisce il delegato da utilizzare all'apertura della procedura.
        ''' </summary>
        Public WriteOnly Property OpeningDelegate As EventHandler(Of EventArgs)
            Set(ByVal value As EventHandler(Of EventArgs))
                deleOpening = value
            End Set
        End Property
        ''' <summary>
        ''' Definisce il delegato da utilizzare alla chiusura della procedura.
        ''' </summary>
        Public WriteOnly Property ClosingDelegate As EventHandler(Of EventArgs)
            Set(ByVal value As EventHandler(Of EventArgs))
                deleClosing = value
            End Set
        End Property
        ''' <summary>
        ''' Definisce il delegato da utilizzare durante la visualizzazione dell'aiuto in linea.
        ''' </summary>
        Public WriteOnly Property HelpingDelegate As EventHandler(Of EventArgs(Of String))
            Set(ByVal value As EventHandler(Of EventArgs(Of String)))
                deleHelping = value
            End Set
        End Property
        ''' <summary>
        ''' Definisce il delegato da utilizzare prima dell'esecuzione dell'azione.
        ''' </summary>
        Public WriteOnly Property BeforeActionDelegate As EventHandler(Of CancelEventArgs)
            Set(ByVal value As EventHandler(Of CancelEventArgs))
                deleBeforeAction = value
            End Set
        End Property
        ''' <summary>
        ''' Definisce il delegato da utilizzare dopo l'esecuzione dell'azione.
        ''' </summary>
        Public WriteOnly Property AfterActionDelegate As EventHandler(Of EventArgs(Of enRANUActionStatus))
            Set(ByVal value As EventHandler(Of EventArgs(Of enRANUActionStatus)))
                deleAfterAction = value
            End Set
        End Property
    #End Region

    #Region " Protected Methods"
        ''' <summary>
        ''' Invoca qualsiasi delegato registrato in <see cref="OpeningDelegate"/>.
        ''' </summary>
        Protected Sub OnWizardOpening()
            If deleOpening IsNot Nothing Then
                deleOpening(Me, EventArgs.Empty)
            End If
        End Sub
        ''' <summary>
        ''' Invoca qualsiasi delegato registrato in <see cref="ClosingDelegate"/>.
        ''' </summary>
        Protected Sub OnWizardClosing()
            If deleClosing IsNot Nothing Then
                deleClosing(Me, EventArgs.Empty)
            End If
        End Sub
        ''' <summary>
        ''' Invoca qualsiasi delegato registrato in <see cref="HelpingDelegate"/>.
        ''' </summary>
        Protected Sub OnWizardHelping()
            If deleHelping IsNot Nothing Then
                ' Help handlers get the designer name of the current page, such as "pagSource", so
                ' renaming a page changes the key they receive.
                Dim sTmpPage As String = wizMain.Page.Name
                Dim eTmpArgs As New EventArgs(Of String)(sTmpPage)
                deleHelping(Me, eTmpArgs)
            End If
        End Sub
        ''' <summary>
        ''' Invoca qualsiasi delegato registrato in <see cref="BeforeActionDelegate"/>.
        ''' </summary>
        ''' <returns>Ritorna True se l'azione può continuare, oppure False per non continuare.</returns>
        Protected Function OnBeforeAction() As Boolean
            Dim bTmpResult As Boolean = True

            If deleBeforeAction IsNot Nothing Then
                ' Cancel starts False, so a handler that does nothing lets the action go on.
                Dim eTmpCancel As New CancelEventArgs(False)
                deleBeforeAction(Me, eTmpCancel)
                bTmpResult = Not eTmpCancel.Cancel
            End If

            Return bTmpResult
        End Function
        ''' <summary>
        ''' Invoca qualsiasi delegato registrato in <see cref="AfterActionDelegate"/>.
        ''' </summary>
        Protected Sub OnAfterAction()
            If deleAfterAction IsNot Nothing Then
                Dim eTmpArgs As New EventArgs(Of enRANUActionStatus)
                ' Handlers receive the status of the latest attempt, which may be Failed.
                eTmpArgs.Value = LastStatus

                deleAfterAction(Me, eTmpArgs)
            End If
        End Sub
    #End Region

    #Region " Constructor"
        Public Sub New()
            ' Progettazione Windows Form richiede questa chiamata.
            InitializeComponent()
            ' The engine must exist before any page or button handler runs, because they all use
            ' it.
            cEngine = New clRANU

            ' Add any initialization after the InitializeComponent() call.
            Text = String.Concat(Text, " - ", BaseApp.Current.WindowsTitle)

            ' Runs after InitializeComponent, so the font fix reaches every designer control.
            BaseApp.FixDefaultFont(Controls)
        End Sub
    #End Region

    #Region " Private Methods"
        ''' <summary>
        ''' Annullo l'operazione di ripristino del database se una o più attività schedulate riguardanti il ripristino è in programma o in esecuzione.
        ''' </summary>
        ''' <returns>Ritorna True se questa routine ha annullato l'operazione di ripristino.</returns>
        Private Function priCancelWizardIfActivityPlanned() As Boolean
            Dim bTmpResult As Boolean = False

            Try
                ' Filter passed to the scheduler; only tasks named Restore are affected.
                Dim sTaskName As String = " Name = 'Restore' "
                Dim tsManager As clTaskScheduler = clTaskScheduler.Current

                Dim lstTaskWrapper As IList(Of clTaskWrapper) = tsManager.FilterTaskWrappers(sTaskName)
                ' A Nothing or empty list means no prompt, and the wizard moves on.
                If lstTaskWrapper IsNot Nothing AndAlso lstTaskWrapper.Count > 0 Then
                    ' Defaults to Yes, so when event 1331 is not generated the tasks are deleted
                    ' without asking.
                    Dim eTmpResult As enMsgBoxResult = enMsgBoxResult.Yes

                    If BaseApp.Current.EventMan.Generate(1331) Then
                        eTmpResult = BaseApp.Current.EventMan.Display()
                    End If
                    If eTmpResult = enMsgBoxResult.Yes Then
                        For Each twTmpTask As clTaskWrapper In lstTaskWrapper
                            ' Stops at the first task that cannot be deleted; tasks after it are
                            ' kept and the wizard stays on the welcome page.
                            If Not tsManager.DeleteTask(twTmpTask) Then
                                If BaseApp.Current.EventMan.Generate(1332) Then
                                    BaseApp.Current.EventMan.Display()
                                End If
                                bTmpResult = True
                                Exit For
                            End If
                        Next
                    Else
                        ' The user chose to keep the scheduled tasks, so the wizard stays on the
                        ' welcome page.
                        bTmpResult = True
                    End If
                End If
            Catch ex As Exception
                ' Any error is only logged, and the wizard continues as if no task were planned.
                bTmpResult = False

                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return bTmpResult
        End Function
        ''' <summary>
        ''' Genera il testo per il file dei requisiti.
        ''' </summary>
        ''' <returns>Ritorna il testo generato.</returns>
        Private Function priMakeRequirementsText() As String
            Dim sbResult As New StringBuilder(1024)
            Dim sTmpResult As String = String.Empty
            Try
                ' Throws if the connection is not a SqlConnectionStringBuilder; the catch below
                ' then puts the exception text into the requirements, and DataSource stays empty.
                Dim cscTmpSettings As SqlConnectionStringBuilder = DirectCast(BaseApp.Current(BaseApp.Current.ConnectionKey).MyConnection, SqlConnectionStringBuilder)

                sAttachDBFileName = cscTmpSettings.AttachDBFilename
                ' An attached .mdf file means the desktop layout: the catalog is cleared and the
                ' desktop text is used. Otherwise both DataSource and InitialCatalog come from the
                ' server connection.
                If Not String.IsNullOrEmpty(sAttachDBFileName) Then
                    sDataSource = cscTmpSettings.DataSource
                    sInitialCatalog = String.Empty
                    sbResult.Append(BaseApp.GetStringFormat("BackupReqDesktop", DataSource))
                Else
                    sDataSource = cscTmpSettings.DataSource
                    sInitialCatalog = cscTmpSettings.InitialCatalog

                    sbResult.Append(BaseApp.GetStringFormat("BackupReqServer", DataSource))
                End If
                sbResult.AppendLine()
                sbResult.Append(BaseApp.GetString("BackupReqDisclaimer"))
            Catch ex As Exception
                sbResult.Append(ex.ToString)
            Finally
                ' Runs on success and on failure, so the log always gets the exact text the user
                ' sees.
                sTmpResult = sbResult.ToString
                BaseApp.Current.GlobalLogger.AppendLine("Restore", enGlobalLoggerSeverity.Warning, sTmpResult)
            End Try

            Return sTmpResult
        End Function
        ''' <summary>
        ''' Effettua il riempimento della tabella delle intestazioni.
        ''' </summary>
        ''' <param name="sFileName">Percorso completo del file dei backup.</param>
        ''' <returns>Ritorna True se non ci sono errori. In caso contrario, emette un evento e ritorna False.</returns>
        Private Function priFillSetHeader(ByVal sFileName As String) As Boolean
            Dim bTmpResult As Boolean = False

            Try
                ' The first call only creates and binds; later calls must unbind the grid first.
                If bsHeader Is Nothing Then
                    bsHeader = New BindingSource

                    bsHeader.DataSource = cEngine.GetBackupContent(sFileName)
                    bsHeader.DataMember = String.Empty

                    grdSetHeader.AutoGenerateColumns = True
                    grdSetHeader.DataSource = bsHeader

                    bTmpResult = True
                Else
                    grdSetHeader.DataSource = Nothing
                    grdSetHeader.Rows.Clear()
                    grdSetHeader.Columns.Clear()

                    bsHeader.DataSource = cEngine.GetBackupContent(sFileName)
                    bsHeader.DataMember = String.Empty

                    grdSetHeader.AutoGenerateColumns = True
                    grdSetHeader.DataSource = bsHeader

                    bTmpResult = True
                End If
            Catch ex As Exception
                ' False only when event 1321 was generated. Callers then call Display, so a False
                ' result always means an event is waiting to be shown. If the event is not
                ' generated, the error counts as success.
                bTmpResult = Not BaseApp.Current.EventMan.Generate(1321, ex, sFileName)
            Finally
                ' Every refill puts the choice back on the last set. A failed fill also disables
                ' both options and empties the grid.
                If bTmpResult Then
                    opiSetLast.Enabled = True
                    opiSetSelected.Enabled = True
                    opiSetLast.Checked = True
                Else
                    opiSetLast.Enabled = False
                    opiSetLast.Checked = True
                    opiSetSelected.Enabled = False

                    grdSetHeader.DataSource = Nothing
                    grdSetHeader.Rows.Clear()
                    grdSetHeader.Columns.Clear()
                End If
            End Try

            Return bTmpResult
        End Function
        ''' <summary>
        ''' Cancella il wizard qualora l'utente abbia fatto una risposta negativa ad almeno uno dei messaggi di avviso.
        ''' </summary>
        ''' <returns>Ritorna True se il wizard è stato cancellato dalle risposte dell'utente.</returns>
        Private Function priCancelWizardIfUserChooseNo() As Boolean
            Dim bTmpResult As Boolean = False

            ' When event 1510 is not generated, no question is asked and the check passes.
            If BaseApp.Current.EventMan.Generate(1510) Then
                bTmpResult = BaseApp.Current.EventMan.Display() <> enMsgBoxResult.Yes
            End If
            ' The second warning appears only when no file was chosen, that is, when the default
            ' backup will be used.
            If Not bTmpResult AndAlso String.IsNullOrEmpty(SetDevice) Then
                If BaseApp.Current.EventMan.Generate(1530) Then
                    bTmpResult = BaseApp.Current.EventMan.Display() <> enMsgBoxResult.Yes
                End If
            End If

            ' Impulso di sicurezza
            If Not bTmpResult Then
                ' Reached only after the user has confirmed. The before-action handler can still
                ' cancel.
                bTmpResult = Not OnBeforeAction()
            End If

            Return bTmpResult
        End Function
    #End Region

    #Region " Wizard Events"
        ''' <summary>
        ''' Gestisce la chiusura della pagina di benvenuto.
        ''' </summary>
        Private Sub pagMainWelcome_CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs) Handles pagMainWelcome.CloseFromNext
            If priCancelWizardIfActivityPlanned() Then
                ' Pointing e.Page at the current page keeps the wizard on it.
                e.Page = pagMainWelcome
            End If
        End Sub
        ''' <summary>
        ''' Mostra il testo per i requisiti preliminari.
        ''' </summary>
        Private Sub pagRequirements_Show(ByVal sender As Object, ByVal e As EventArgs) Handles pagRequirements.ShowFromNext, pagRequirements.ShowFromBack
            ' The text is built once and cached. It also fills DataSource and the other connection
            ' fields, so this page must come before the source page.
            If String.IsNullOrEmpty(Requirements) Then
                sRequirements = priMakeRequirementsText()
            End If

            ' Next follows the agreement box every time the page is shown, whether reached by Next
            ' or by Back.
            wizMain.NextEnabled = cheAgreement.Checked

            txtRequirements.Text = Requirements
        End Sub
        ''' <summary>
        ''' Mostra il contenuto del file dei backup selezionato.
        ''' </summary>
        Private Sub pagSource_Show(ByVal sender As Object, ByVal e As EventArgs) Handles pagSource.ShowFromNext, pagSource.ShowFromBack
            Dim bExternal As Boolean = Not DataSource.Contains("(LocalDB)")

            ' Refills on every show, including after Back. An empty SetDevice asks the engine for
            ' the default backup's content.
            If Not priFillSetHeader(SetDevice) Then
                BaseApp.Current.EventMan.Display()
            End If

            ' For LocalDB a file is required: the default button is disabled and Next stays off
            ' until a path is set. For other sources Next is left as the previous page set it.
            If Not bExternal Then
                buDefault.Enabled = False
                labSetDeviceInfo.Text = BaseApp.GetString("Nome e percorso del file (obbligatorio):")
                wizMain.NextEnabled = Not String.IsNullOrEmpty(SetDevice)
            End If
        End Sub
        ''' <summary>
        ''' Chiede conferma ed esegue il ripristino del database.
        ''' </summary>
        Private Sub pagSource_CloseFromNext(ByVal sender As Object, ByVal e As PageEventArgs) Handles pagSource.CloseFromNext
            If priCancelWizardIfUserChooseNo() Then
                e.Page = pagSource
            Else
                ' True for OK and Failed, which both open the finish page. Any other status stays
                ' here.
                If RestoreDatabase() Then
                    e.Page = pagMainFinish
                Else
                    e.Page = pagSource
                End If
            End If
        End Sub
        ''' <summary>
        ''' Conclude la procedura e notifica l'esito del ripristino.
        ''' </summary>
        Private Sub pagMainFinish_ShowFromNext(ByVal sender As Object, ByVal e As EventArgs) Handles pagMainFinish.ShowFromNext
            If LastStatus = enRANUActionStatus.OK Then
                ' Back remains available after a failure so the user can try another path. Cancel
                ' is always turned off once the finish page is shown.
                wizMain.BackEnabled = False
            End If
            wizMain.CancelEnabled = False

            ' Runs each time the finish page is reached by Next, so once per attempt that gets
            ' this far.
            OnAfterAction()
        End Sub
        ''' <summary>
        ''' Gestisce la richiesta d'aiuto.
        ''' </summary>
        Private Sub wizMain_HelpButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles wizMain.HelpButtonClicked
            OnWizardHelping()
        End Sub
    #End Region

    #Region " Form Events"
        ''' <summary>
        ''' Gestisce la chiusura della finestra.
        ''' </summary>
        Private Sub frmWizardRestoreDB_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
            OnWizardClosing()
        End Sub
        ''' <summary>
        ''' Gestisce l'apertura della finestra.
        ''' </summary>
        Private Sub frmWizardRestoreDB_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
            OnWizardOpening()
        End Sub
        ''' <summary>
        ''' Segnala che l'utente ha confermato di aver compreso i requisiti preliminari.
        ''' </summary>
        Private Sub cheAgreement_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cheAgreement.CheckedChanged
            wizMain.NextEnabled = cheAgreement.Checked
        End Sub
        ''' <summary>
        ''' Apre la finestra di esplorazione.
        ''' </summary>
        Private Sub buBrowseServer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buBrowseServer.Click
            Dim bExternal As Boolean = Not DataSource.Contains("(LocalDB)")

            Dim frmTmpBrowse As New frmBrowseServerDirectories(cEngine)

            frmTmpBrowse.ReadOnlyFileName = True
            If frmTmpBrowse.ShowDialog() = DialogResult.OK Then
                Dim sTmpFileName As String = frmTmpBrowse.FileName

                ' "backup" becomes "backup.bak". The check ignores case.
                If Not sTmpFileName.EndsWith(".bak", StringComparison.OrdinalIgnoreCase) Then
                    sTmpFileName = String.Concat(sTmpFileName, ".bak")
                End If
                ' No separator is added here: "D:\Backup\" plus "db.bak" gives "D:\Backup\db.bak".
                SetDevice = String.Concat(frmTmpBrowse.PathWithoutFileName, sTmpFileName)

                ' Display shows the event queued by the failed fill.
                If Not priFillSetHeader(SetDevice) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
            frmTmpBrowse.Dispose()
            ' Also runs when the dialog is cancelled, keeping Next tied to having a path for
            ' LocalDB.
            If Not bExternal Then
                wizMain.NextEnabled = Not String.IsNullOrEmpty(SetDevice)
            End If
        End Sub
        ''' <summary>
        ''' Segnala che utilizzerà il backup predefinito.
        ''' </summary>
        Private Sub buDefault_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buDefault.Click
            ' An empty path means the default backup. Choosing it triggers the extra 1530 warning
            ' before the restore.
            SetDevice = String.Empty

            If Not priFillSetHeader(SetDevice) Then
                BaseApp.Current.EventMan.Display()
            End If
        End Sub
        ''' <summary>
        ''' Segnala che utilizzerà l'ultimo backup set.
        ''' </summary>
        Private Sub opiSetLast_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles opiSetLast.CheckedChanged
            ' Fires when the option is checked and also when it is unchecked.
            SetNumber = 0
        End Sub
        ''' <summary>
        ''' Segnala che utilizzerà un backup set selezionato.
        ''' </summary>
        Private Sub opiSetSelected_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles opiSetSelected.CheckedChanged
            If grdSetHeader.Rows.Count > 0 AndAlso grdSetHeader.CurrentRow IsNot Nothing Then
                ' SetNumber is taken from the current row when the option changes and when the
                ' current row changes; row index 0 gives set 1.
                SetNumber = grdSetHeader.CurrentRow.Index + 1
            Else
                ' With no rows or no current row, the number falls back to the last set.
                SetNumber = 0
            End If
        End Sub
        ''' <summary>
        ''' Aggiorna il backup set selezionato al cambio della riga corrente.
        ''' </summary>
        Private Sub grdSetHeader_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdSetHeader.CurrentCellChanged
            If opiSetSelected.Checked Then
                opiSetSelected_CheckedChanged(sender, e)
            End If
        End Sub
    #End Region
    End Class
End Namespace
