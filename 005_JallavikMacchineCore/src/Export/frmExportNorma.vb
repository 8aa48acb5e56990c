' Shows the norms or check lists that can be exported and writes the selected one to a file whose
' format is chosen in the save dialog. Loading fills a local dataset through the data-object
' factory and binds it to the grid, filtered by the selected tab and by the user's system-items
' setting. Pressing OK builds an export command once, hooks its state, progress and error events
' to the form's labels, and runs it through the factory controller. The form also listens to the
' global logger for the "Export" and "CheckFile" areas, mirroring the first line of each message
' in the labels and keeping the full text for the detail window.
Option Explicit On

Imports System.ComponentModel
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.BusinessObjects
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports System.Data
Imports System.Windows.Forms

Namespace Export
''' <summary>
''' Finestra che consente di visualizzare ed esportare le informazioni relative ad una norma.
''' </summary>
Partial Public Class frmExportNorma
    Implements IAppWinStyle,
               IGlobalLoggerExtendedListener,
               IGlobalLoggerDumper

#Region "Internal variables"

    ''' <summary>
    ''' Controller utilizzato per le operazioni di business logic sui dati.
    ''' </summary>
    Protected factory As DataObjectFactory = Nothing

    ''' <summary>
    ''' Object name passed to the factory and used to build the command name, e.g. "Export" &amp;
    ''' "Norma" gives "ExportNorma".
    ''' </summary>
    Private sOggetto As String = "Norma"
    ''' <summary>
    ''' Valore dell'impostazione utente CEM464.ExpImp.System.Config.
    ''' Se vale EXP o ALL vengono elencati anche gli elementi di sistema ed è disponibile la configurazione dell'esportazione.
    ''' </summary>
    Private sSystemConfigValue As String = String.Empty

    ''' <summary>
    ''' Progress text pattern with a {0} placeholder for the percentage, loaded in the constructor
    ''' and filled in on each progress change.
    ''' </summary>
    Private sStatus As String = String.Empty

    ''' <summary>
    ''' Key/value settings picked in the export-configuration dialog. Stays Nothing until that
    ''' dialog is confirmed, and is copied into the command's ExportConfig when the command is
    ''' built.
    ''' </summary>
    Private dicExportConfig As Dictionary(Of String, String) = Nothing

#End Region

#Region "Local DataSet"

    Private dsDataSource As cemfuDataSet = Nothing
    ''' <summary>
    ''' Created on first access, so the grid fill can use it without a separate setup step.
    ''' FormClosed disposes it and resets the field to Nothing.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DataSource As cemfuDataSet
        Get
            If dsDataSource Is Nothing Then
                dsDataSource = New cemfuDataSet
            End If
            Return dsDataSource
        End Get
    End Property

#End Region

#Region "Local properties"

#Region "Filter"

    Private sFilter As String = String.Empty
    ''' <summary>
    ''' When not empty, this replaces the tab-based filter in GetFilter entirely. The system-item
    ''' clause may still be appended.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Filter() As String
        Get
            Return sFilter
        End Get
        Set(ByVal value As String)
            sFilter = value
        End Set
    End Property

#End Region

#End Region

#Region "Command Proxy"

    ''' <summary>
    ''' Reports the failure with the file name, then marks the command Aborted. buOk_Click checks
    ''' that state to skip the success message.
    ''' </summary>
    Private Sub command_ExceptionThrown(ByVal sender As DataObjectCommand, ByVal e As ExceptionThrownEventArgs)
        BaseApp.Current.EventMan.Generate(2602, e.Exception, txtFileName.Text)
        BaseApp.Current.EventMan.Display()
        DirectCast(sender, ICommandExporter).OperationState = enImpExpOperationState.Aborted
    End Sub
    Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' DoEvents before and after the update lets the labels repaint while the export runs
        ' synchronously inside the OK click.
        Windows.Forms.Application.DoEvents()
        Select Case DirectCast(sender, ICommandExporter).OperationState
            Case enImpExpOperationState.Aborted
                BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Warning, BaseApp.GetString("Operazione di esportazione annullata."))
                If BaseApp.Current.EventMan.Generate(2604) Then BaseApp.Current.EventMan.Display()
            Case enImpExpOperationState.CheckFile
                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Controllo validità del file {0}...", txtFileName.Text))
            Case enImpExpOperationState.Completed
                BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Info, BaseApp.GetString("Esportazione effettuata con successo."))
            Case enImpExpOperationState.ProcessingData
                BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Info, BaseApp.GetString("Esportazione elementi in corso..."))
            Case enImpExpOperationState.ProcessingFile
                BaseApp.Current.GlobalLogger.AppendLine("Export", enGlobalLoggerSeverity.Info, BaseApp.GetString("Salvataggio del file..."))
            ' SubNew resets the progress and file labels to their starting text and shows the info
            ' icon.
            Case enImpExpOperationState.SubNew
                labProgresso.Text = BaseApp.GetString("Scegli una norma o check list per iniziare l'esportazione.")
                labFileError.Text = BaseApp.GetString("Nessun file selezionato.")
                picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)
        End Select
        Windows.Forms.Application.DoEvents()
    End Sub
    Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)
        Windows.Forms.Application.DoEvents()
        ' With the pattern from sStatus and a GlobalProgress of 42, the label reads "...(42%)...".
        ' The same number drives the progress bar.
        labProgresso.Text = String.Format(sStatus, InternalCommand.Progress.GlobalProgress)
        proProgresso.Value = InternalCommand.Progress.GlobalProgress
        Windows.Forms.Application.DoEvents()
    End Sub

#Region "Local DataObjectCommand"

    Private cmdInternalCommand As DataObjectCommand = Nothing
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property InternalCommand As DataObjectCommand
        Get
            Return cmdInternalCommand
        End Get
    End Property

    ''' <summary>
    ''' Builds the row filter for the grid. With Filter empty, tab pag02 selected and no EXP/ALL
    ''' setting, the result is " ( Tipo = 'CKL' )  AND ( ( SYS = 0 ) or ( SYS IS NULL ) ) ". With
    ''' the setting at "EXP", only the Tipo clause remains.
    ''' </summary>
    Public Function GetFilter(ByVal pag As TabStripButton) As String

        GetFilter = String.Empty

        If String.IsNullOrEmpty(Filter) Then

            If pag Is pag01 Then GetFilter = " ( Tipo <> 'CKL' ) "
            If pag Is pag02 Then GetFilter = " ( Tipo = 'CKL' ) "

        Else

            GetFilter = Filter

        End If

        ' System rows (SYS = 1) stay hidden unless the user setting is EXP or ALL. A NULL in SYS
        ' counts as a non-system row.
        If Not sSystemConfigValue = "EXP" And Not sSystemConfigValue = "ALL" Then
            GetFilter &= " AND ( ( SYS = 0 ) or ( SYS IS NULL ) ) "
        End If

    End Function

    Public Function GetFilter() As String

        GetFilter = GetFilter(tabFiltro.SelectedTab)

    End Function

    ''' <summary>
    ''' The OK button is disabled while the export runs and re-enabled in Finally, even after an
    ''' error. With no grid row selected the GUID stays empty and nothing is executed.
    ''' </summary>
    Private Sub priEsporta()
        Try
            buOk.Enabled = False

            Dim gGUIDNorma As Guid = Guid.Empty
            If Not grdPreview.SelectedIndex < 0 Then gGUIDNorma = grdPreview.SelectedGUID
            If Not gGUIDNorma = Guid.Empty Then

                Dim dotController As IDataObject(Of DataSet) = factory.Create(sOggetto)
                ' A fresh dataset is handed to the command as dsExternal, separate from the one
                ' bound to the grid.
                Dim dsDati As cemfuDataSet = New cemfuDataSet
                If priCreateCommand(gGUIDNorma, dsDati) Then dotController.Execute(dsDati, InternalCommand)

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            ' Setting Aborted after an exception keeps buOk_Click from reporting success.
            If Not InternalCommand Is Nothing Then DirectCast(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.Aborted
        Finally
            buOk.Enabled = True
        End Try
    End Sub

#End Region

#Region "Command factory"

    ''' <summary>
    ''' The command is built only when none exists yet. Later calls leave the existing command, its
    ''' file name, GUID and settings as they are, and still return True. Exceptions are logged and
    ''' give False, so priEsporta skips Execute.
    ''' </summary>
    Private Function priCreateCommand(ByVal gGUIDNorma As Guid, ByVal dsExternal As DataSet) As Boolean

        priCreateCommand = False

        Try

            If InternalCommand Is Nothing Then

                ' The save dialog's FilterIndex picks the format. Indices 1 to 3 use the
                ' import/export command and 4 uses the ePUB command. Any other index builds no
                ' command.
                Select Case diaSave.FilterIndex

                    Case 1, 2, 3

                        ' The extra names appear to be the related tables carried with the norm.
                        ' The ePUB branch passes only "Statistiche".
                        cmdInternalCommand = New DataObjectCommandImpExp("Export" & sOggetto, gGUIDNorma, sOggetto, "Requisito", "Statistiche", "relRTFAllegato", "fraBLOB")

                        Dim _Interface As DataObjectCommandImpExp = DirectCast(InternalCommand, DataObjectCommandImpExp)
                        AddHandler _Interface.OperationStateChanged, AddressOf command_OperationStateChanged
                        AddHandler _Interface.ExceptionThrown, AddressOf command_ExceptionThrown
                        _Interface.FileName = txtFileName.Text

                        _Interface.dsExternal = dsExternal

                        AddHandler _Interface.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                        AddHandler _Interface.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                        ' Indices 1 and 2 produce a compressed file. Index 3 is written
                        ' uncompressed.
                        _Interface.isCompress = (diaSave.FilterIndex = 1) Or (diaSave.FilterIndex = 2)

                        ' Index 1 tags the export with database code "CEMFUL". Indices 2 and 3 use
                        ' "CEM471".
                        If diaSave.FilterIndex = 1 Then
                            _Interface.ExportConfig("CEM471.import:config.DatabaseInternalCode") = "CEMFUL"
                        Else
                            _Interface.ExportConfig("CEM471.import:config.DatabaseInternalCode") = "CEM471"
                        End If

                        ' The user's settings are copied after the database code. A key
                        ' "CEM471.import:config.DatabaseInternalCode" in dicExportConfig would
                        ' therefore override the value set just above.
                        If Not dicExportConfig Is Nothing AndAlso dicExportConfig.Count > 0 Then

                            For Each _kvPair As KeyValuePair(Of String, String) In dicExportConfig
                                _Interface.ExportConfig(_kvPair.Key) = _kvPair.Value
                            Next

                        End If

                    Case 4

                        cmdInternalCommand = New ePUB.commandEPUBNorma("Export" & sOggetto, gGUIDNorma, sOggetto, "Statistiche")

                        Dim _Interface As ePUB.commandEPUBNorma = DirectCast(InternalCommand, ePUB.commandEPUBNorma)
                        AddHandler _Interface.OperationStateChanged, AddressOf command_OperationStateChanged
                        AddHandler _Interface.ExceptionThrown, AddressOf command_ExceptionThrown
                        _Interface.FileName = txtFileName.Text

                        _Interface.dsExternal = dsExternal

                        AddHandler _Interface.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                        AddHandler _Interface.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                        If Not dicExportConfig Is Nothing AndAlso dicExportConfig.Count > 0 Then

                            For Each _kvPair As KeyValuePair(Of String, String) In dicExportConfig
                                _Interface.ExportConfig(_kvPair.Key) = _kvPair.Value
                            Next

                        End If

                End Select

            End If

            Return True

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns True only if the "NORMA.MAN" layout loads and the fill runs. If the layout fails,
    ''' the grid is left unbound.
    ''' </summary>
    Private Function priLoadNorme() As Boolean

        priLoadNorme = False

        Try

            ' Radio column instead of checkboxes, so exactly one norm is chosen for export.
            grdPreview.ColumnCheckVisible = False
            grdPreview.ColumnRadioVisible = True
            grdPreview.ColumnIconVisible = True

            If grdPreview.LoadLayout("NORMA.MAN", True) Then

                Dim dotController As IDataObject(Of DataSet) = factory.Create(sOggetto)
                Dim dotCommand As DataObjectCommand = New DataObjectCommand("SyncNorme", Nothing, "Norma")
                dotController.Fill(DataSource, dotCommand)

                ' The filter is set before the data source is attached, so the grid is bound
                ' already filtered for the current tab.
                grdPreview.BindingSourceInstance.Filter = GetFilter()
                grdPreview.SetDataSource(DataSource, "Norma")

                priLoadNorme = True

            End If

            ' Cleared in every case, so the OK button remains disabled until the user picks a row.
            grdPreview.SelectedIndex = -1

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            priLoadNorme = False
        End Try

    End Function

    ''' <summary>
    ''' Rewrites every user-facing text for the current tab. pag02 uses the "Check List" wording and
    ''' any other tab uses "Norma". The default file name is reset to match.
    ''' </summary>
    Private Sub priFilterChanged()

        Dim _Norma As String = BaseApp.GetString(If(tabFiltro.SelectedTab Is pag02, "Check List", "Norma"))
        Dim _Norme As String = BaseApp.GetString(If(tabFiltro.SelectedTab Is pag02, "Check Lists", "Norme"))

        labJunk.Text = BaseApp.GetStringFormat("Esportazione {0} su file di scambio (.CEM, .XML, .EPUB).", _Norme.ToLowerInvariant()) & Environment.NewLine &
             BaseApp.GetStringFormat("Seleziona una {0} da esportare, quindi fai click sul pulsante 'Esporta'.", _Norma.ToLowerInvariant())

        labPreview.Text = BaseApp.GetStringFormat("Seleziona la {0} da esportare:", _Norma.ToLowerInvariant())
        labProgresso.Text = BaseApp.GetStringFormat("Scegli una {0} da esportare.", _Norma.ToLowerInvariant())

        grdPreview.EmptyListMsg = BaseApp.GetStringFormat("Nessuna {0} esportabile", _Norma.ToLowerInvariant())

        diaSave.FileName = TempFiles.GetDefaultFileName(_Norma, String.Empty)

    End Sub

#End Region

#Region "Form"

    Public Sub New()

        InitializeComponent()

        ' In the designer, the code stops after InitializeComponent, so no application services
        ' are touched.
        If BaseApp.DesignMode Then Return

        BaseApp.FixDefaultFont(Me.Controls)
        If Not BaseApp.Current.ThemeMan Is Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)

        ' The delegates are assigned before Subscribe(Me), so the listener properties are not
        ' Nothing by the time the form is registered.
        deleLogClearedDelegate = New EventHandler(Of EventArgs(Of String))(AddressOf GlobalLogCleared)
        deleLogEventTriggeredDelegate = New ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)(AddressOf GlobalLogEventTriggered)
        BaseApp.Current.GlobalLogger.Subscribe(Me)

        ' The current user's setting wins. The system user's value is used only when the current
        ' user's is empty.
        sSystemConfigValue = If(Not String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")),
                                                         clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"),
                                                         clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"))

        grdPreview.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
        grdPreview.AllowWordWrap = False

        hlpProv.HelpNamespace = BaseApp.HelpFile

        diaSave.Filter = BaseApp.Current.GetDialogFilter("EXPNOR")
        sStatus = BaseApp.GetString("Esportazione elementi in corso ({0}%)...")

        diaSave.AddExtension = True

        ' Index 1 is the compressed CEMFUL format in priCreateCommand.
        diaSave.FilterIndex = 1
        diaSave.FileName = TempFiles.GetDefaultFileName(BaseApp.GetString("Norma"), String.Empty)

        picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)

        If factory Is Nothing Then
            factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
        End If

    End Sub

    ''' <summary>
    ''' Detaches the command's handlers and unsubscribes from the logger. This stops the command and
    ''' the logger from calling back into a closed form.
    ''' </summary>
    Private Sub frmExportNorma_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        If Not dsDataSource Is Nothing Then
            dsDataSource.Dispose()
            dsDataSource = Nothing
        End If

        If Not InternalCommand Is Nothing Then
            RemoveHandler InternalCommand.ExceptionThrown, AddressOf command_ExceptionThrown
            ' The cast matches how the handler was attached, since OperationStateChanged is
            ' reached through ICommandExporter.
            RemoveHandler DirectCast(InternalCommand, ICommandExporter).OperationStateChanged, AddressOf command_OperationStateChanged
            RemoveHandler InternalCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
            RemoveHandler InternalCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged
        End If

        BaseApp.Current.GlobalLogger.UnSubscribe(Me)

        deleLogClearedDelegate = Nothing
        deleLogEventTriggeredDelegate = Nothing

    End Sub
    Private Sub frmExportNorma_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' The configuration button appears only for the same EXP/ALL setting that also shows
        ' system rows.
        buExportConfig.Visible = sSystemConfigValue = "ALL" Or sSystemConfigValue = "EXP"

        priLoadNorme()

    End Sub

    Private Sub grdPreview_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdPreview.SelectedIndexChanged

        ' Export needs both a selected row and a non-blank file name.
        buOk.Enabled = Not grdPreview.SelectedIndex = -1 And Not String.IsNullOrEmpty(txtFileName.Text.Trim)

    End Sub

    Private Sub buBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buBrowse.Click

        If diaSave.ShowDialog = DialogResult.OK AndAlso Not String.IsNullOrEmpty(diaSave.FileName) Then

            txtFileName.Text = diaSave.FileName
            ' A file was just chosen here, so only the grid selection decides the button state.
            buOk.Enabled = Not grdPreview.SelectedIndex < 0

        End If

    End Sub

    Private Sub buOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buOk.Click

        priEsporta()
        ' The success event 2601 is shown only if a command exists and did not end Aborted,
        ' whether aborted by an error or by Cancel.
        If Not InternalCommand Is Nothing AndAlso Not DirectCast(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.Aborted Then
            If BaseApp.Current.EventMan.Generate(2601, txtFileName.Text) Then BaseApp.Current.EventMan.Display()
        End If

    End Sub
    Private Sub buCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buCancel.Click

        ' Cancel acts only while data is being processed. It sets the command's Canceled flag and
        ' moves its state to Aborted.
        If Not InternalCommand Is Nothing AndAlso DirectCast(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.ProcessingData Then

            InternalCommand.Canceled = True
            DirectCast(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.Aborted

        End If

    End Sub
    Private Sub buHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buHelp.Click
        Windows.Forms.Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub
    Private Sub tabFiltro_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabFiltro.SelectedTabChanged
        ' Re-filters the grid for the newly selected tab, then refreshes the texts that depend on
        ' it.
        grdPreview.BindingSourceFilter = GetFilter()
        priFilterChanged()
    End Sub

    Private Sub buExportConfig_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buExportConfig.Click

        ' Only settings whose key contains "export:config" or "import:config" are offered in the
        ' dialog.
        Dim sFilterExport As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "
        Dim rwSystem As DataRow() = clUtente.SystemUser.EsportaConfigurazione(sFilterExport, DataViewRowState.None)

        Dim frmWin As New frmSubExpImpAboutConfig
        frmWin.Text = buExportConfig.Text
        frmWin.TitleWin = String.Format(frmWin.TitleWin, buExportConfig.Text, BaseApp.GetString("Esportare").ToLower, BaseApp.GetString("Esportati su").ToLower)

        Dim rwUser As DataRow()

        ' System-user settings go to the global scope and current-user settings to the user scope.
        ' Rows with an empty key or value are skipped.
        If Not rwSystem Is Nothing AndAlso rwSystem.Length > 0 Then

            For Each dr As DataRow In rwSystem

                Dim sDato As String = If(dr.IsNull("Dato"), String.Empty, dr("Dato").ToString.Trim)
                Dim sValore As String = If(dr.IsNull("Valore"), String.Empty, dr("Valore").ToString.Trim)

                If Not String.IsNullOrEmpty(sDato) AndAlso Not String.IsNullOrEmpty(sValore) Then
                    frmWin.GlobalScope.Add(sDato, sValore)
                End If

            Next

        End If

        rwUser = clUtente.CurrentUser.EsportaConfigurazione(sFilterExport, DataViewRowState.None)

        If Not rwUser Is Nothing AndAlso rwUser.Length > 0 Then

            For Each dr As DataRow In rwUser

                Dim sDato As String = If(dr.IsNull("Dato"), String.Empty, dr("Dato").ToString.Trim)
                Dim sValore As String = If(dr.IsNull("Valore"), String.Empty, dr("Valore").ToString.Trim)

                If Not String.IsNullOrEmpty(sDato) AndAlso Not String.IsNullOrEmpty(sValore) Then
                    frmWin.UserScope.Add(sDato, sValore)
                End If

            Next

        End If

        ' Only OK replaces the chosen settings. Cancel keeps whatever was picked before, or
        ' Nothing.
        If frmWin.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            dicExportConfig = frmWin.SelectedScope

        End If


    End Sub

    Private Sub buDetail_Click(sender As Object, e As EventArgs) Handles buDetail.Click

        ' Opens the read-only detail window only when logger text has been collected.
        If Not String.IsNullOrEmpty(DumpContent) Then

            Dim win As New Framework.UI.frmMsgBoxExtraInfo With {
                .Info = DumpContent,
                .ReadOnlyInfo = True,
                .CancelVisible = False
            }
            win.ShowDialog()

        End If

    End Sub

#End Region

#Region "IAppWinStyle"

    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            ' The title panel is the part of the form that the application style treats as the
            ' window title.
            Return New Control() {panTitolo}
        End Get
    End Property

#End Region

#Region "IGlobalLoggerListener"

    Private deleLogClearedDelegate As EventHandler(Of EventArgs(Of String)) = Nothing
    Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerBaseListener.LogClearedDelegate
        Get
            Return deleLogClearedDelegate
        End Get
    End Property

    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerBaseListener.MinimalSeverity
        Get
            Return BaseApp.Current.GlobalLogger.MinimalSeverity
        End Get
    End Property

    ''' <summary>
    ''' Semicolon-separated areas the form listens to. They match the area names used in the
    ''' AppendLine calls above.
    ''' </summary>
    Public ReadOnly Property TargetArea As String Implements IGlobalLoggerBaseListener.TargetArea
        Get
            Return "Export;CheckFile"
        End Get
    End Property

#End Region

#Region "IGlobalLoggerExtendedListener"

    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing

    Public ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
    End Property

#End Region

#Region "IGlobalLoggerDumper"

    Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
        Get
            ' Combines the listened areas with the minimal severity, e.g. "Export;CheckFile - "
            ' followed by the severity name.
            Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
        End Get
    End Property

    Private sDumpContent As String = String.Empty
    Public Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
        Get
            Return sDumpContent
        End Get
        Protected Set(ByVal value As String)
            sDumpContent = value
            ' The Detail button follows the content, enabled only while some log text is held.
            buDetail.Enabled = Not String.IsNullOrEmpty(sDumpContent)
        End Set
    End Property

    ''' <summary>
    ''' Any clear empties the collected text. Only the label of the cleared area is blanked.
    ''' </summary>
    Private Sub GlobalLogCleared(sender As Object, e As EventArgs(Of String))

        DumpContent = String.Empty

        If e.Value = "CheckFile" Then

            labFileError.Text = String.Empty

        ElseIf e.Value = "Export" Then

            labProgresso.Text = String.Empty

        End If

    End Sub

    Private Sub GlobalLogEventTriggered(sender As Object, e As ExtendedLogEventArgs)

        ' Every message is added to the dump, whatever its severity.
        DumpContent &= e.Text

        ' Only messages at or above DBGDebug reach the labels. CheckFile messages also set the
        ' severity icon, while Export messages change only the progress text.
        If e.Severity >= enGlobalLoggerSeverity.DBGDebug Then

            Windows.Forms.Application.DoEvents()

            ' The text is split into lines, so sMsg(0), the first non-empty line, is what the
            ' label shows. The full text still reaches the detail window through DumpContent.
            Dim sMsg() As String = e.Text.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)

            If Not sMsg Is Nothing AndAlso sMsg.Length > 0 Then

                If e.TargetArea = "CheckFile" Then

                    picFileError.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                    labFileError.Text = sMsg(0)

                ElseIf e.TargetArea = "Export" Then

                    labProgresso.Text = sMsg(0)

                End If

            End If

            Windows.Forms.Application.DoEvents()

        End If

    End Sub

#End Region

End Class
End Namespace
