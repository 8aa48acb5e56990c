' Runs a step-by-step wizard that backs up the SQL Server database of the application's current
' connection. The welcome page first clears scheduled tasks named 'Backup'. The requirements page
' builds its text from the connection string and allows Next only while the agreement box is
' checked. The destination page picks a backup file, or the server default, and loads an existing
' file's contents into the grid to choose between appending and overwriting. Leaving that page
' asks for confirmation, calls the host's before-action delegate and runs BackupDatabase. The
' finish page then reports LastStatus through the after-action delegate, with SetDevice, IsNewFile
' and DataSource shared across these steps.
Imports System.ComponentModel
Imports System.Text
Imports System.Data.SqlClient

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Language
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.UI.Wizard
Imports Jallavik.Framework.Data.Sql

Namespace Data.Sql
''' <summary>
''' Questa classe rappresenta il frame che permette di eseguire una procedura guidata per effettuare il backup di un database SQL Server.
''' </summary>
Partial Public Class frmWizardBackupDB

#Region " Private Declarations "
   ''' <summary>
   ''' Created in the constructor, except in design mode. Backup, reading a file's contents and the
   ''' server directory dialog all go through this one instance.
   ''' </summary>
   Private cEngine As clRANU = Nothing
   ''' <summary>
   ''' Created on the first successful header load, then reused and pointed at each newly read
   ''' file's contents.
   ''' </summary>
   Private bsHeader As BindingSource = Nothing

   ''' <summary>
   ''' Cached text for the requirements page, built once on its first show and reused when the user
   ''' moves back and forth.
   ''' </summary>
   Private sRequirements As String = String.Empty
   ''' <summary>
   ''' Taken from the connection string. Whether it contains "(LocalDB)" decides if a backup path is
   ''' mandatory and how AskTryDefault is set.
   ''' </summary>
   Private sDataSource As String = String.Empty
   Private sAttachDBFileName As String = String.Empty
   Private sInitialCatalog As String = String.Empty
   ''' <summary>
   ''' An empty value means the server's default backup file; the path is not chosen by the user.
   ''' </summary>
   Private sSetDevice As String = String.Empty
   ''' <summary>
   ''' True when the target file does not exist yet. While it is true, priFillSetHeader reads
   ''' nothing and returns False.
   ''' </summary>
   Private boNewFile As Boolean = False

   ''' <summary>
   ''' Unknown until BackupDatabase runs; read by the finish page and passed to the after-action
   ''' delegate.
   ''' </summary>
   Private byLastStatus As enRANUActionStatus = enRANUActionStatus.Unknown

   ''' <summary>
   ''' Handlers supplied by the host form. Assigning one replaces the previous handler, and a
   ''' Nothing value is simply skipped when raised.
   ''' </summary>
   Private deleOpening As EventHandler(Of EventArgs) = Nothing
   Private deleClosing As EventHandler(Of EventArgs) = Nothing
   Private deleHelping As EventHandler(Of EventArgs(Of String)) = Nothing
   Private deleBeforeAction As EventHandler(Of CancelEventArgs) = Nothing
   Private deleAfterAction As EventHandler(Of EventArgs(Of enRANUActionStatus)) = Nothing
#End Region

#Region " Public Properties "
   ''' <summary>
   ''' Recupera o imposta i prerequisiti richiesti per effettuare un'operazione di backup.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property Requirements() As String
      Get
         Return sRequirements
      End Get
      Protected Set(ByVal value As String)
         sRequirements = value
      End Set
   End Property

   ''' <summary>
   ''' Recupera o imposta l'indirizzo del server fisico al database.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property DataSource() As String
      Get
         Return sDataSource
      End Get
      Protected Set(ByVal value As String)
         sDataSource = value
      End Set
   End Property

   ''' <summary>
   ''' Recupera o imposta il percorso del file fisico corrispondente al database.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property AttachDBFileName() As String
      Get
         Return sAttachDBFileName
      End Get
      Protected Set(ByVal value As String)
         sAttachDBFileName = value
      End Set
   End Property

   ''' <summary>
   ''' Recupera o imposta il nome logico del database (ad esempio, master).
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property InitialCatalog() As String
      Get
         Return sInitialCatalog
      End Get
      Protected Set(ByVal value As String)
         sInitialCatalog = value
      End Set
   End Property

   ''' <summary>
   ''' Recupera o imposta il percorso fisico al file di backup.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property SetDevice() As String
      Get
         Return sSetDevice
      End Get
      Protected Set(ByVal value As String)
         sSetDevice = value
         ' Mirrors the value into the text box so the path shown is always the one later passed to
         ' the engine.
         Me.txtSetDevice.Text = sSetDevice
      End Set
   End Property

   ''' <summary>
   ''' Specifica se il file di backup corrente deve o meno essere creato ex-novo.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overridable Property IsNewFile() As Boolean
      Get
         Return boNewFile
      End Get
      Protected Set(ByVal value As Boolean)
         boNewFile = value
      End Set
   End Property

   ''' <summary>
   ''' Recupera lo stato dell'ultima operazione di backup effettuata.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property LastStatus() As enRANUActionStatus
      Get
         Return byLastStatus
      End Get
      Protected Set(ByVal value As enRANUActionStatus)
         byLastStatus = value
      End Set
   End Property

   ''' <summary>
   ''' Evento scatenato non appena la finestra stessa viene mostrata in un contesto multidocument.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property OpeningDelegate() As EventHandler(Of EventArgs)
      Protected Get
         Return deleOpening
      End Get
      Set(ByVal value As EventHandler(Of EventArgs))
         deleOpening = value
      End Set
   End Property

   ''' <summary>
   ''' Evento scatenato non appena la finestra stessa viene nascosta o chiusa.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property ClosingDelegate() As EventHandler(Of EventArgs)
      Protected Get
         Return deleClosing
      End Get
      Set(ByVal value As EventHandler(Of EventArgs))
         deleClosing = value
      End Set
   End Property

   ''' <summary>
   ''' Evento scatenato non appena viene eseguito l'handler del pulsante Help.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property HelpingDelegate() As EventHandler(Of EventArgs(Of String))
      Protected Get
         Return deleHelping
      End Get
      Set(ByVal value As EventHandler(Of EventArgs(Of String)))
         deleHelping = value
      End Set
   End Property

   ''' <summary>
   ''' Evento scatenato non appena una funzionalità principale della finestra (import, export, build, ...) è attivata.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property BeforeActionDelegate() As EventHandler(Of CancelEventArgs)
      Protected Get
         Return deleBeforeAction
      End Get
      Set(ByVal value As EventHandler(Of CancelEventArgs))
         deleBeforeAction = value
      End Set
   End Property

   ''' <summary>
   ''' Evento scatenato non appena una funzionalità principale della finestra (import, export, build, ...) di tipo asincrono è terminata.
   ''' </summary>
   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property AfterActionDelegate() As EventHandler(Of EventArgs(Of enRANUActionStatus))
      Protected Get
         Return deleAfterAction
      End Get
      Set(ByVal value As EventHandler(Of EventArgs(Of enRANUActionStatus)))
         deleAfterAction = value
      End Set
   End Property
#End Region

#Region " Public Methods "
   ''' <summary>
   ''' Copies the page fields to the engine, runs the backup with a fresh progress form and sets the
   ''' finish page text. Returns False only for a status other than OK or Failed, which keeps the
   ''' wizard on the destination page.
   ''' </summary>
   Public Function BackupDatabase() As Boolean
      ' Reset first so that, if the engine call throws, LastStatus reads Unknown rather than the
      ' previous attempt's result.
      Me.LastStatus = enRANUActionStatus.Unknown
      Dim boResult As Boolean = True

      Me.cEngine.SetName = Me.txtSetName.Text
      Me.cEngine.SetDescription = Me.txtSetDescription.Text
      Me.cEngine.SetDevice = Me.SetDevice
      ' False for LocalDB data sources, True for any other server.
      Me.cEngine.AskTryDefault = Not Me.DataSource.Contains("(LocalDB)")
      ' OverrideSet follows the overwrite option on every attempt, so a later attempt on the
      ' same engine uses the current choice.
      Me.cEngine.OverrideSet = Me.opiSetOverride.Checked

      Me.LastStatus = Me.cEngine.BackupDatabase(New frmBackupRestoreProgress)
      Select Case Me.LastStatus
         Case enRANUActionStatus.OK
            Me.infoFinish.PageTitle = BaseApp.GetString("Operazione conclusa con successo!")
            Me.infoFinish.PageText = BaseApp.GetStringFormat("L'operazione di backup è terminata senza problemi.{0}Il file si trova nella cartella specificata sul server oppure nel percorso predefinito.", Environment.NewLine)

         ' Failed still returns True, so the finish page shows the error message; Back stays
         ' enabled there, so another path can be tried.
         Case enRANUActionStatus.Failed
            Me.infoFinish.PageTitle = BaseApp.GetString("Operazione fallita")
            Me.infoFinish.PageText = BaseApp.GetStringFormat("Si sono verificati uno o più errori che hanno impedito di effettuare il backup.{0}È possibile tornare indietro e riprovare con un altro percorso. Per maggiori informazioni sulla natura dell'errore, consulta il log generato dal software.", Environment.NewLine)

         ' For example, Unknown ends here: no finish text is set and the caller stays on the
         ' destination page.
         Case Else
            boResult = False
      End Select

      Return boResult
   End Function

#End Region

#Region " Protected Methods "
   ''' <summary>
   ''' Evento scatenato non appena la finestra stessa viene mostrata in un contesto multidocument.
   ''' </summary>
   Protected Sub OnWizardOpening()
      ' Raised from the Load handler.
      If Me.OpeningDelegate IsNot Nothing Then Me.OpeningDelegate.Invoke(Me, EventArgs.Empty)
   End Sub

   ''' <summary>
   ''' Evento scatenato non appena la finestra stessa viene nascosta o chiusa.
   ''' </summary>
   Protected Sub OnWizardClosing()
      If Me.ClosingDelegate IsNot Nothing Then Me.ClosingDelegate.Invoke(Me, EventArgs.Empty)
   End Sub

   ''' <summary>
   ''' Evento scatenato non appena viene eseguito l'handler del pulsante Help.
   ''' </summary>
   Protected Sub OnWizardHelping()
      If Me.HelpingDelegate IsNot Nothing Then
         ' Passes the current wizard page's Name, so the handler knows on which page help was
         ' asked for.
         Dim sPageName As String = Me.wizMain.Page.Name
         Dim e As EventArgs(Of String) = New EventArgs(Of String)(sPageName)
         Me.HelpingDelegate.Invoke(Me, e)
      End If
   End Sub

   ''' <summary>
   ''' Evento scatenato non appena una funzionalità principale della finestra (import, export, build, ...) è attivata.
   ''' </summary>
   Protected Function OnBeforeAction() As Boolean
      ' With no handler assigned, the action is allowed; a handler vetoes it by setting Cancel.
      Dim boResult As Boolean = True

      If Me.BeforeActionDelegate IsNot Nothing Then
         Dim e As CancelEventArgs = New CancelEventArgs(False)
         Me.BeforeActionDelegate.Invoke(Me, e)

         boResult = Not e.Cancel
      End If

      Return boResult
   End Function

   ''' <summary>
   ''' Evento scatenato non appena una funzionalità principale della finestra (import, export, build, ...) di tipo asincrono è terminata.
   ''' </summary>
   Protected Sub OnAfterAction()
      If Me.AfterActionDelegate IsNot Nothing Then
         ' Carries LastStatus, so it is meaningful only after BackupDatabase; it is called solely
         ' when the finish page is shown.
         Dim e As EventArgs(Of enRANUActionStatus) = New EventArgs(Of enRANUActionStatus)
         e.Value = Me.LastStatus
         Me.AfterActionDelegate.Invoke(Me, e)
      End If
   End Sub
#End Region

#Region " Private Methods "
   ''' <summary>
   ''' Returns True to keep the wizard on the welcome page. If tasks named 'Backup' exist, the user
   ''' is asked (event 1331) and, on Yes, each task is deleted. On No, or on the first failed
   ''' deletion (event 1332), the wizard stays put. An exception is logged and returns False, so the
   ''' wizard moves on.
   ''' </summary>
   Private Function priCancelWizardIfActivityPlanned() As Boolean
      Dim boResult As Boolean = False
      Try
         ' Filter expression handed to FilterTaskWrappers to select the tasks by name.
         Dim sFilter As String = " Name = 'Backup' "
         Dim tsEngine As clTaskScheduler = clTaskScheduler.Current
         Dim lstTasks As IList(Of clTaskWrapper) = tsEngine.FilterTaskWrappers(sFilter)
         If (lstTasks IsNot Nothing) AndAlso (lstTasks.Count > 0) Then
            ' Defaults to Yes, so when Generate returns False the tasks are deleted without
            ' asking.
            Dim enResult As enMsgBoxResult = enMsgBoxResult.Yes
            If BaseApp.Current.EventMan.Generate(1331) Then enResult = BaseApp.Current.EventMan.Display
            If enResult = enMsgBoxResult.Yes Then
               For Each tsItem As clTaskWrapper In lstTasks
                  If Not tsEngine.DeleteTask(tsItem) Then
                     If BaseApp.Current.EventMan.Generate(1332) Then BaseApp.Current.EventMan.Display()
                     boResult = True

                     ' Tasks after the one that failed are left untouched.
                     Exit For
                  End If
               Next
            Else
               boResult = True
            End If
         End If
      Catch ex As Exception
         boResult = False
         BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return boResult
   End Function

   ''' <summary>
   ''' Reads the current connection's SqlConnectionStringBuilder, sets AttachDBFileName, DataSource
   ''' and InitialCatalog as a side effect, and chooses the desktop or server wording. The result is
   ''' logged in every case.
   ''' </summary>
   Private Function priMakeRequirementsText() As String
      Dim sbOutput As StringBuilder = New StringBuilder(1024)
      Dim sResult As String = String.Empty

      Try
         ' DirectCast throws if the connection object is not a SqlConnectionStringBuilder; the
         ' Catch below then puts the exception text in the output.
         Dim sbConnection As SqlConnectionStringBuilder = DirectCast(BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey).MyConnection, SqlConnectionStringBuilder)

         Me.AttachDBFileName = sbConnection.AttachDBFilename
         If Not String.IsNullOrEmpty(Me.AttachDBFileName) Then
            Me.DataSource = sbConnection.DataSource
            ' A database attached from a file has no catalog name, so the catalog is cleared.
            Me.InitialCatalog = String.Empty

            sbOutput.Append(BaseApp.GetStringFormat("BackupReqDesktop", Me.DataSource))
         Else
            Me.DataSource = sbConnection.DataSource
            Me.InitialCatalog = sbConnection.InitialCatalog

            sbOutput.Append(BaseApp.GetStringFormat("BackupReqServer", Me.DataSource))
         End If
         sbOutput.AppendLine()
         sbOutput.Append(BaseApp.GetString("BackupReqDisclaimer"))
      Catch ex As Exception
         ' The exception text becomes the requirements text. Because pagRequirements_Show rebuilds
         ' only an empty value, that text stays cached.
         sbOutput.Append(ex.ToString)
      Finally
         sResult = sbOutput.ToString
         BaseApp.Current.GlobalLogger.AppendLine("Backup", enGlobalLoggerSeverity.Info, sResult)
      End Try

      Return sResult
   End Function

   ''' <summary>
   ''' Loads the chosen backup file's contents into the grid and returns True on success. The result
   ''' also sets the options: True enables both and selects Append; False disables both, forces
   ''' Overwrite and empties the grid. When IsNewFile is True nothing is read and False is returned.
   ''' </summary>
   Private Function priFillSetHeader(ByVal sFileName As String) As Boolean
      Dim boResult As Boolean = False

      Try
         If Not Me.IsNewFile Then
            If Me.bsHeader Is Nothing Then
               Me.bsHeader = New BindingSource
               Me.bsHeader.DataSource = Me.cEngine.GetBackupContent(sFileName)
               Me.bsHeader.DataMember = String.Empty
               Me.grdSetHeader.AutoGenerateColumns = True
               Me.grdSetHeader.DataSource = Me.bsHeader

               boResult = True
            Else
               ' Unbinds and drops the old columns before rebinding, so AutoGenerateColumns builds
               ' columns for the new contents only.
               Me.grdSetHeader.DataSource = Nothing
               Me.grdSetHeader.Rows.Clear()
               Me.grdSetHeader.Columns.Clear()
               Me.bsHeader.DataSource = Me.cEngine.GetBackupContent(sFileName)
               Me.bsHeader.DataMember = String.Empty
               Me.grdSetHeader.AutoGenerateColumns = True
               Me.grdSetHeader.DataSource = Me.bsHeader

               boResult = True
            End If
         End If
      Catch ex As Exception
         ' With a new file or no file name, a read failure just returns False and no message is
         ' generated.
         If Me.IsNewFile Or String.IsNullOrEmpty(sFileName) Then
            boResult = False
         Else
            ' If Generate returns True, the result is False and the pending message is shown by
            ' the caller; buBrowseServer_Click does this.
            boResult = Not (BaseApp.Current.EventMan.Generate(1321, ex, sFileName))
         End If
      Finally
         If boResult Then
            Me.opiSetAppend.Enabled = True
            Me.opiSetOverride.Enabled = True
            Me.opiSetAppend.Checked = True
         Else
            Me.opiSetAppend.Enabled = False
            Me.opiSetOverride.Enabled = False
            Me.opiSetOverride.Checked = True
            Me.grdSetHeader.DataSource = Nothing
            Me.grdSetHeader.Rows.Clear()
            Me.grdSetHeader.Columns.Clear()
         End If
      End Try

      Return boResult
   End Function

   ''' <summary>
   ''' Returns True to stay on the destination page. The checks run in order, each only if the
   ''' previous one did not cancel: confirm the default file (1430), confirm overwriting an existing
   ''' file (1410), then the host's before-action delegate.
   ''' </summary>
   Private Function priCancelWizardIfUserChooseNo() As Boolean
      Dim boResult As Boolean = False

      If String.IsNullOrEmpty(Me.SetDevice) AndAlso BaseApp.Current.EventMan.Generate(1430) Then boResult = (BaseApp.Current.EventMan.Display <> enMsgBoxResult.Yes)
      ' The overwrite warning applies only to an existing file with Overwrite selected.
      If (Not boResult) And (Not Me.IsNewFile) And Me.opiSetOverride.Checked AndAlso BaseApp.Current.EventMan.Generate(1410) Then boResult = (BaseApp.Current.EventMan.Display <> enMsgBoxResult.Yes)
      ' The host is asked last, so it is consulted only after the user has confirmed.
      If Not boResult Then boResult = (OnBeforeAction() = False)

      Return boResult
   End Function
#End Region

#Region " Private Methods Handlers "
   Private Sub pagMainWelcome_CloseFromNext(ByVal sender As System.Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagMainWelcome.CloseFromNext
      ' Setting e.Page to the current page cancels the move to the next page.
      If Me.priCancelWizardIfActivityPlanned Then e.Page = Me.pagMainWelcome
   End Sub

   Private Sub pagRequirements_Show(sender As Object, e As EventArgs) Handles pagRequirements.ShowFromNext, pagRequirements.ShowFromBack
      ' Built only while empty; later shows reuse the cached text.
      If String.IsNullOrEmpty(Me.Requirements) Then Me.Requirements = Me.priMakeRequirementsText()
      ' Reapplied on every show, so returning to the page keeps Next in step with the checkbox.
      Me.wizMain.NextEnabled = Me.cheAgreement.Checked
      Me.txtRequirements.Text = Me.Requirements
   End Sub

   Private Sub pagDestination_Show(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagDestination.ShowFromNext, pagDestination.ShowFromBack
      ' False for LocalDB data sources.
      Dim boNotDesktop As Boolean = Not Me.DataSource.Contains("(LocalDB)")
      ' Refreshes the grid and the append/overwrite options for the current path; with no file
      ' chosen (the server's default file) the result tells whether that file is new, as
      ' buDefault_Click does.
      If Not Me.priFillSetHeader(Me.SetDevice) AndAlso String.IsNullOrEmpty(Me.SetDevice) Then Me.IsNewFile = True

      ' For LocalDB the default location is not offered. A path is mandatory, so Next is enabled
      ' only when SetDevice is not empty.
      If Not boNotDesktop Then
         Me.buDefault.Enabled = False
         Me.labSetDeviceInfo.Text = BaseApp.GetString("Nome e percorso del file (obbligatorio):")
         Me.wizMain.NextEnabled = Not String.IsNullOrEmpty(Me.SetDevice)
      End If
   End Sub

   ''' <summary>
   ''' Confirmations come first; the backup runs only if nothing cancelled it. A status other than
   ''' OK or Failed keeps the page.
   ''' </summary>
   Private Sub pagDestination_CloseFromNext(ByVal sender As System.Object, ByVal e As Jallavik.Framework.UI.Wizard.PageEventArgs) Handles pagDestination.CloseFromNext
      If Me.priCancelWizardIfUserChooseNo Then
         e.Page = Me.pagDestination
      Else
         If Me.BackupDatabase Then
            e.Page = Me.pagMainFinish
         Else
            e.Page = Me.pagDestination
         End If
      End If
   End Sub

   Private Sub pagMainFinish_ShowFromNext(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pagMainFinish.ShowFromNext
      ' After success Back is disabled so the backup cannot be repeated that way; after failure
      ' the user can go back and choose another path. Cancel is disabled in both cases.
      If Me.LastStatus = enRANUActionStatus.OK Then Me.wizMain.BackEnabled = False
      Me.wizMain.CancelEnabled = False
      ' The host is notified here with the final LastStatus.
      Me.OnAfterAction()
   End Sub

   Private Sub wizMain_HelpButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles wizMain.HelpButtonClicked
      Me.OnWizardHelping()
   End Sub

   Private Sub frmWizardBackupDB_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      Me.OnWizardClosing()
   End Sub

   Private Sub frmWizardBackupDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
      Me.OnWizardOpening()
   End Sub

   Private Sub cheAgreement_CheckedChanged(sender As Object, e As EventArgs) Handles cheAgreement.CheckedChanged
      Me.wizMain.NextEnabled = Me.cheAgreement.Checked
   End Sub

   ''' <summary>
   ''' Lets the user pick a folder and file on the server through the engine, then refreshes the
   ''' grid and options for that file.
   ''' </summary>
   Private Sub buBrowseServer_Click(sender As Object, e As EventArgs) Handles buBrowseServer.Click
      Dim boSupportFullBackupPath As Boolean = Not Me.DataSource.Contains("(LocalDB)")
      Using dlgForm As frmBrowseServerDirectories = New frmBrowseServerDirectories(Me.cEngine)

      If dlgForm.ShowDialog = DialogResult.OK Then
         Dim sFileName As String = dlgForm.FileName
         ' The check ignores case. For example, "db" becomes "db.bak", while "DB.BAK" is kept as
         ' is.
         If Not sFileName.ToUpperInvariant.EndsWith(".BAK") Then sFileName = (sFileName + ".bak")
         Me.SetDevice = (dlgForm.PathWithoutFileName + sFileName)
         Me.IsNewFile = dlgForm.IsNewFile
         ' Shows the message prepared by priFillSetHeader when an existing file's contents could
         ' not be read.
         If Not Me.priFillSetHeader(Me.SetDevice) AndAlso (Not Me.IsNewFile) Then BaseApp.Current.EventMan.Display()
      End If
      End Using

      ' For LocalDB, Next follows whether a path is set, even when the dialog was cancelled.
      If boSupportFullBackupPath = False Then Me.wizMain.NextEnabled = Not String.IsNullOrEmpty(Me.SetDevice)
   End Sub

   ''' <summary>
   ''' Switches to the server's default file. If the previous choice was a new file,
   ''' priFillSetHeader reads nothing and returns False, so IsNewFile stays True.
   ''' </summary>
   Private Sub buDefault_Click(sender As Object, e As EventArgs) Handles buDefault.Click
      Me.SetDevice = String.Empty
      If Not Me.priFillSetHeader(Me.SetDevice) Then
         Me.IsNewFile = True
      Else
         Me.IsNewFile = False
      End If
   End Sub
#End Region

#Region " Constructors "
   ''' <summary>
   ''' Costruttore di default.
   ''' </summary>
   Public Sub New()
      MyBase.New()

      Me.InitializeComponent()
      ' In design mode the engine is not created and the remaining setup is skipped, so opening
      ' the form in the designer does not reach the application services.
      If BaseApp.DesignMode Then Exit Sub

      Me.cEngine = New clRANU
      ' Appends the application's window title to the form caption.
      Me.Text += " - " + BaseApp.Current.WindowsTitle

      ' Prefills the set name and description from the engine's defaults; BackupDatabase later
      ' copies back whatever the user leaves there.
      Me.txtSetName.Text = Me.cEngine.DefaultSetName
      Me.txtSetDescription.Text = Me.cEngine.DefaultSetDescription

      BaseApp.FixDefaultFont(Me.Controls)
   End Sub
#End Region

End Class
End Namespace
