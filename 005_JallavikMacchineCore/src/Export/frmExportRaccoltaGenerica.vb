' Lets the user choose one collection (hazard groups, sign groups or technical schemes) and export
' it to a file. On Load, collection summaries are synced into a typed dataset and copied into an
' in-memory "Raccolta" table, which the preview grid shows grouped, filtered by tab and with
' icons. OK runs priEsporta, which builds a DataObjectCommandImpExp once through priCreateCommand
' and executes it against a data object made by the factory. Command events and the form's
' subscription to the global logger for the Export and CheckFile areas drive the progress label,
' bar and file-status icon. The constructor subscribes and FormClosed unsubscribes and detaches
' the command handlers.
#Region "Imports"

Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Objects
Imports Jallavik.DataObjects.Library.Enums
Imports BrightIdeasSoftware
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.Reports
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework.UI.Tabs

#End Region

Namespace Export
''' <summary>
''' Works as a global logger listener and dumper: logger events for its target areas update the
''' labels and build up the text shown by buDetail.
''' </summary>
Public Class frmExportRaccoltaGenerica
  Implements Framework.App.IAppWinStyle, Framework.Core.Log.IGlobalLoggerExtendedListener, Framework.Core.Log.IGlobalLoggerDumper
  ''' <summary>
  ''' Created in the constructor only when still Nothing; priEsporta uses it to create the data
  ''' object and priLoadRaccolte passes it to the sync assistant.
  ''' </summary>
  Protected factory As DataObjectFactory
  ''' <summary>
  ''' Set by priEsporta from the selected row: either the row's Tabella value or "docFTVR.SCX" for
  ''' any scheme row. priCreateCommand reads it for the command name and the child tables.
  ''' </summary>
  Private sOggetto As String = String.Empty
  ''' <summary>
  ''' Value of the "CEM464.ExpImp.System.Config" setting; on Load, "ALL" or "EXP" makes
  ''' buExportConfig visible.
  ''' </summary>
  Private sSystemConfigValue As String = String.Empty
  ''' <summary>
  ''' Localized format string with a {0} placeholder that command_progress_ProgressChanged fills
  ''' with the percentage.
  ''' </summary>
  Private sStatus As String = String.Empty
  ''' <summary>
  ''' Stays Nothing until the configuration dialog closes with OK. priCreateCommand copies its
  ''' entries into ExportConfig after the per-collection ones, so a matching key here replaces them.
  ''' </summary>
  Private dicExportConfig As Dictionary(Of String, String) = Nothing

#Region "Controls"

  ''' <summary>
  ''' Image indices follow the order of the AddFromImage calls in the constructor (0 to 3).
  ''' grdPreview_ImageGetting returns these same indices, so the two must change together.
  ''' </summary>
  Private il16 As ImageList = Nothing

  ''' <summary>
  ''' Created on first use by DataSource and disposed in FormClosed.
  ''' </summary>
  Private dsDataSource As cemfuDataSet = Nothing
  ''' <summary>
  ''' Created on first use by InternalDataSource. It holds only the summary rows, not the exported
  ''' data.
  ''' </summary>
  Private dsInternalDataSource As DataSet = Nothing
  ''' <summary>
  ''' Built on the first export by priCreateCommand and then kept for later ones. FormClosed
  ''' detaches the handlers added to it.
  ''' </summary>
  Private cmdInternalCommand As DataObjectCommand = Nothing

#End Region

#Region "Eventi che gestiscono l'export"

  ''' <summary>
  ''' Handles exceptions from both the command and its Progress object. Setting Aborted makes
  ''' buOk_Click skip the success message and reports the abort through
  ''' command_OperationStateChanged.
  ''' </summary>
  Private Sub command_ExceptionThrown(ByVal sender As Library.DataObjectCommand, ByVal e As Library.Events.ExceptionThrownEventArgs)
    ' Raises event 2602 with the exception and the target file name, then shows the queued events.
    Framework.App.BaseApp.Current.EventMan.Generate(2602, e.Exception, txtFileName.Text)
    Framework.App.BaseApp.Current.EventMan.Display()
    CType(sender, ICommandTransfer).OperationState = enImpExpOperationState.Aborted
  End Sub

  ''' <summary>
  ''' The export runs on the UI thread, so DoEvents before and after lets the labels repaint while
  ''' it works. Lines written to the Export and CheckFile areas come back through
  ''' priOnLogEventTriggered, which puts their first line on the labels.
  ''' </summary>
  Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As EventArgs)
    Application.DoEvents()
    Select Case CType(sender, ICommandTransfer).OperationState
      Case enImpExpOperationState.Aborted
        Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Export", Framework.Core.Log.enGlobalLoggerSeverity.WARNING, Framework.App.BaseApp.GetString("Operazione di esportazione annullata."))
        ' Generate returns whether the event was produced, and the events are shown only in that
        ' case.
        If Framework.App.BaseApp.Current.EventMan.Generate(2604) Then
          Framework.App.BaseApp.Current.EventMan.Display()
        End If
      Case enImpExpOperationState.ProcessingFile
        Framework.App.BaseApp.Current.GlobalLogger.AppendLine("CheckFile", Framework.Core.Log.enGlobalLoggerSeverity.Info, Framework.App.BaseApp.GetStringFormat("Controllo validità del file {0}...", txtFileName.Text))
      Case enImpExpOperationState.Completed
        Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Export", Framework.Core.Log.enGlobalLoggerSeverity.Info, Framework.App.BaseApp.GetString("Esportazione effettuata con successo."))
      Case enImpExpOperationState.UpdatingDatabase, enImpExpOperationState.ProcessingData
        Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Export", Framework.Core.Log.enGlobalLoggerSeverity.Info, Framework.App.BaseApp.GetString("Esportazione elementi in corso..."))
      Case enImpExpOperationState.Completed
        Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Export", Framework.Core.Log.enGlobalLoggerSeverity.Info, Framework.App.BaseApp.GetString("Salvataggio del file..."))
      ' SubNew resets the prompts and puts the Info icon back on the file status.
      Case enImpExpOperationState.SubNew
        labProgresso.Text = Framework.App.BaseApp.GetString("Scegli una raccolta da esportare.")
        labFileError.Text = Framework.App.BaseApp.GetString("Nessun file selezionato.")
        picFileError.Image = Framework.Core.Log.clGlobalLogger.SeverityPictureSize16(Framework.Core.Log.enGlobalLoggerSeverity.Info)
    End Select
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Percentage example: with GlobalProgress at 42.7 the label reads "…(42.7%)…" and the bar gets
  ''' 43, because CInt rounds to the nearest integer instead of truncating.
  ''' </summary>
  Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As EventArgs)
    Application.DoEvents()
    labProgresso.Text = String.Format(sStatus, InternalCommand.Progress.GlobalProgress)
    proProgresso.Value = CInt(InternalCommand.Progress.GlobalProgress)
    Application.DoEvents()
  End Sub

#End Region

  ''' <summary>
  ''' Origine dati designer
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Localizable(False)> _
  Public ReadOnly Property DataSource() As cemfuDataSet
    Get
      ' Created lazily so the sync calls in priLoadRaccolte have a dataset to fill.
      If dsDataSource Is Nothing Then
        dsDataSource = New cemfuDataSet
      End If
      Return dsDataSource
    End Get
  End Property

  ''' <summary>
  ''' Dataset per l'elenco formattato
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Localizable(False)> _
  Public ReadOnly Property InternalDataSource() As DataSet
    Get
      ' Builds a single "Raccolta" table on first access. Its column names must match the ones
      ' used in priLoadRaccolte, GetFilter, priEsporta and the grid handlers, which all index rows
      ' by name.
      If dsInternalDataSource Is Nothing Then
        dsInternalDataSource = New DataSet("RiepilogoRaccolte")
        Dim dtElenco As New DataTable("Raccolta")
        ' For scheme rows, Tabella holds "docFTVR.<type>:<GUID>". Grouping, icons and the export
        ' target are all derived from this value.
        dtElenco.Columns.Add("Tabella", GetType(String))
        dtElenco.Columns.Add("GruppoTematico", GetType(String))
        dtElenco.Columns.Add("DS", GetType(String))
        dtElenco.Columns.Add("Localizzazione", GetType(String))
        ' For hazards and signs this is the count from the view. For schemes it is 1 or 2,
        ' depending on whether a docFTVR row exists.
        dtElenco.Columns.Add("TotaleElementi", GetType(Integer))
        dsInternalDataSource.Tables.Add(dtElenco)
      End If
      Return dsInternalDataSource
    End Get
  End Property

  ''' <summary>
  ''' Comando preposto all'esportazione
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  <Localizable(False)> _
  Public Property InternalCommand() As DataObjectCommand
    Get
      Return cmdInternalCommand
    End Get
    Protected Set(ByVal value As DataObjectCommand)
      cmdInternalCommand = value
    End Set
  End Property

#Region "Constructors"

  ''' <summary>
  ''' Outside design mode, sets up theme, icons, the save dialog and the logger subscription. This
  ''' must all happen before Load, because the logger may already call back into the delegates.
  ''' </summary>
  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    If Not Framework.App.BaseApp.DesignMode Then
      Framework.App.BaseApp.FixDefaultFont(Me.Controls)
      If Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then
        Framework.App.BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
      End If
      ' Add any initialization after the InitializeComponent() call.
      deleLogClearedDelegate = AddressOf Me.priOnLogCleared
      ' Both delegates are assigned before Subscribe, because the logger reaches them through the
      ' LogClearedDelegate and LogEventTriggeredDelegate properties.
      deleLogEventTriggeredDelegate = AddressOf Me.priOnLogEventTriggered
      Framework.App.BaseApp.Current.GlobalLogger.Subscribe(Me)
      ' Takes the current user's value when it is not empty, and otherwise the system user's
      ' value. Example: an empty user value and "EXP" for the system user gives "EXP".
      sSystemConfigValue = If(Not String.IsNullOrEmpty(Framework.Users.clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), Framework.Users.clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"), Framework.Users.clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"))
      il16 = New ImageList
      il16.ImageSize = New Size(16, 16)
      il16.ColorDepth = ColorDepth.Depth32Bit

      ' Index 0, shown for norPericolo rows.
      Framework.UI.Icons.ImagelistFixed.AddFromImage(Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage("Per", Framework.UI.Icons.enIconSize.Size16x16), il16)
      ' Index 1, shown for norCartello rows.
      Framework.UI.Icons.ImagelistFixed.AddFromImage(Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage("Ca1", Framework.UI.Icons.enIconSize.Size16x16), il16)
      ' Index 2, shown for docFTVR.SC1 rows.
      Framework.UI.Icons.ImagelistFixed.AddFromImage(Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage("FTVRSC1ZZZ", Framework.UI.Icons.enIconSize.Size16x16), il16)
      ' Index 3, shown for docFTVR.SC2 rows.
      Framework.UI.Icons.ImagelistFixed.AddFromImage(Framework.UI.Icons.absIconManager.Current.GetSingleResourceImage("FTVRSC2ZZZ", Framework.UI.Icons.enIconSize.Size16x16), il16)
      grdPreview.SmallImageList = il16
      grdPreview.AllowWordWrap = False
      hlpProv.HelpNamespace = Framework.App.BaseApp.HelpFile

      diaSave.Filter = Framework.App.BaseApp.Current.GetDialogFilter("EXPCAR")
      sStatus = Framework.App.BaseApp.GetString("Esportazione elementi in corso ({0}%)...")

      diaSave.AddExtension = True
      ' priCreateCommand reads FilterIndex when it builds the command, and index 1 turns on
      ' isCompress.
      diaSave.FilterIndex = 1
      ' Default name built from the localized word for collections, with no extension.
      ' AddExtension appends the extension of the chosen filter.
      diaSave.FileName = Framework.App.TempFiles.GetDefaultFileName(Framework.App.BaseApp.GetString("Raccolte"), String.Empty)
      picFileError.Image = Framework.Core.Log.clGlobalLogger.SeverityPictureSize16(Framework.Core.Log.enGlobalLoggerSeverity.Info)

      ' The factory is Nothing here unless a field initializer set it, so in practice it is always
      ' created in this block.
      If factory Is Nothing Then
        factory = New DataObjectFactory("cemfu.sqlclient", My.Application.Info.DirectoryPath)
      End If

    End If

  End Sub

#End Region

  ''' <summary>
  ''' Restituisce la stringa di filtro sul pannello anteprima
  ''' </summary>
  ''' <param name="pag">pagina richiesta</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetFilter(ByVal pag As TabStripButton) As String
    ' Maps tab buttons to RowFilter expressions on Tabella. Any other tab gives an empty string,
    ' which shows every row. The pag04 pattern matches both "docFTVR.SC1:…" and "docFTVR.SC2:…".
    GetFilter = String.Empty
    If pag Is pag02 Then
      GetFilter = " ( Tabella = 'norPericolo' ) "
    ElseIf pag Is pag03 Then
      GetFilter = " ( Tabella = 'norCartello' ) "
    ElseIf pag Is pag04 Then
      GetFilter = " ( Tabella LIKE 'docFTVR.SC%' ) "
    End If
  End Function

  ''' <summary>
  ''' Restituisce la stringa di filtro sul pannello anteprima
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetFilter() As String
    ' Used both when binding in priLoadRaccolte and on tab change, so the grid keeps the filter of
    ' the selected tab.
    Return GetFilter(tabFiltro.SelectedTab)
  End Function

  ''' <summary>
  ''' Avvia l'esportazione
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub priEsporta()
    ' Runs the whole export synchronously on the UI thread. buOk is disabled for the duration and
    ' re-enabled in Finally, even on failure.
    Try
      buOk.Enabled = False
      ' Gives the row behind the current selection, or Nothing when nothing is selected, in which
      ' case nothing happens.
      Dim dr As DataRow = grdPreview.ObjectToDataRow
      If dr IsNot Nothing Then
        Dim sGruppoTematico As String = String.Empty
        Dim sLocale As String = If(dr.IsNull("Localizzazione"), String.Empty, dr("Localizzazione").ToString)
        Dim sTabella As String = If(dr.IsNull("Tabella"), String.Empty, dr("Tabella").ToString)
        ' Example: "docFTVR.SC2:<GUID>" splits on ':' into "docFTVR.SC2" and "<GUID>". Element 1
        ' becomes the key that priCreateCommand parses as a Guid. A value with no colon throws
        ' here and is caught below.
        If sTabella.StartsWith("docFTVR.SC") Then
          sOggetto = "docFTVR.SCX"
          sGruppoTematico = sTabella.Split(New Char() {":"c}, StringSplitOptions.RemoveEmptyEntries)(1)
        Else
          sOggetto = sTabella
          sGruppoTematico = If(dr.IsNull("GruppoTematico"), String.Empty, dr("GruppoTematico").ToString)
        End If
        ' Rows with an empty group or title are skipped without notice. priLoadRaccolte does not
        ' add such rows anyway.
        If Not String.IsNullOrEmpty(sOggetto) AndAlso Not String.IsNullOrEmpty(sGruppoTematico) Then
          ' The data object is chosen by name: the table name for hazards and signs, and
          ' "docFTVR.SCX" for both scheme types.
          Dim obj As IDataObject(Of DataSet) = factory.Create(Of DataSet)(sOggetto)
          ' This new dataset becomes the command's dsExternal only the first time. After that the
          ' command keeps the dataset it was built with.
          Dim dsExternal As New cemfuDataSet
          ' Execute runs only when priCreateCommand returns True, that is, when the command was
          ' built or already existed.
          If priCreateCommand(sGruppoTematico, sLocale, dsExternal) Then
            obj.Execute(dsExternal, InternalCommand)
          End If
        End If
      End If
    Catch ex As Exception
      ' Errors are logged and not rethrown; the command is marked Aborted, so buOk_Click skips
      ' the success message.
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      ' Marking the command Aborted tells buOk_Click that the export did not succeed.
      If InternalCommand IsNot Nothing Then CType(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.Aborted
    Finally
      buOk.Enabled = True
    End Try
  End Sub

  ''' <summary>
  ''' Crea o aggiorna il Comando
  ''' </summary>
  ''' <param name="sGruppoTematico">Gruppo Tematico</param>
  ''' <param name="sLocale">Localizzazione</param>
  ''' <param name="dsExternal">Elenco Raccolte</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function priCreateCommand(ByVal sGruppoTematico As String, ByVal sLocale As String, ByVal dsExternal As DataSet) As Boolean
    ' Sets up the command only when none exists yet, and returns True both after building it and
    ' when one was already there. Any exception is logged and gives False.
    priCreateCommand = False
    Try
      If InternalCommand Is Nothing Then
        ' Read before the command exists, because isCompress is derived from it below.
        Dim nFilterIndex As Integer = diaSave.FilterIndex
        ' Example: exporting norCartello names the command "ExportnorCartello".
        InternalCommand = New DataObjectCommandImpExp("Export" & sOggetto)
        With CType(InternalCommand, DataObjectCommandImpExp)
          ' These four handlers are the ones FormClosed removes, so any handler added here needs a
          ' matching RemoveHandler there.
          AddHandler .OperationStateChanged, AddressOf command_OperationStateChanged
          AddHandler .ExceptionThrown, AddressOf command_ExceptionThrown
          .FileName = txtFileName.Text
          .dsExternal = dsExternal
          AddHandler .Progress.ExceptionThrown, AddressOf command_ExceptionThrown
          AddHandler .Progress.ProgressChanged, AddressOf command_progress_ProgressChanged
          ' True only when the first filter of the save dialog is selected.
          .isCompress = (nFilterIndex = 1)
          ' Aggiunge eventuali config specifiche delle singole raccolte
          If sOggetto = "norCartello" Then
            .ExportConfig("CEM471.import:config.DatabaseInternalCode") = "CEM471"
          End If

          ' Riaggiunge, infine, le configurazioni che l'esportazione di generica aveva popolato
          If dicExportConfig IsNot Nothing AndAlso dicExportConfig.Count > 0 Then
            For Each kvp As KeyValuePair(Of String, String) In dicExportConfig
              .ExportConfig(kvp.Key) = kvp.Value
            Next
          End If

          ' A non-zero item count keeps the progress percentage computable while the command
          ' works.
          .Progress.ItemCount = 1 ' per tenere buona la progress bar

          ' Schemes are identified by item GUID. A key that is not a valid Guid makes Parse throw,
          ' and the Catch turns that into False.
          If sOggetto = "docFTVR.SCX" Then
            .KeyValue = Guid.Parse(sGruppoTematico)
            .KeyType = enKeyType.Item
          Else
            ' Hazards and signs use the thematic group name itself as the key.
            .KeyValue = sGruppoTematico
          End If
          ' The exported object's own table comes first, before its related tables.
          .ChildTables.Add(sOggetto)

          ' Per i cartelli, da includere il BLOB riferito ad ogni record
          If sOggetto = "norCartello" Then
            ' Signs also carry the BLOB rows they reference.
            .ChildTables.Add("fraBLOB")
          End If

          ' Le Schede, in realtà, coinvolgono semplicemente il FascicoloTecnico
          '   ma, dati i normaLink per differenziare le raccolte, è necessario:
          ' FTVR
          ' FTVRScheda 
          ' FTVRSchedaAR
          ' FTVRSchedaARCampo
          ' relARCampoCartello
          ' relARCampoNorma
          ' relARCampoPericolo
          ' relARCampoRequisito


          If sOggetto = "docFTVR.SCX" Then
            ' The scheme export includes the technical dossier and all the scheme,
            ' requirement-field and relation tables listed above.
            .ChildTables.Add("FascicoloTecnico")
            .ChildTables.Add("docFTVR")
            .ChildTables.Add("docFTVRScheda")
            .ChildTables.Add("docFTVRSchedaAR")
            .ChildTables.Add("docFTVRSchedaARCampo")
            .ChildTables.Add("relARCampoCartello")
            .ChildTables.Add("relARCampoNorma")
            .ChildTables.Add("relARCampoPericolo")
            .ChildTables.Add("relARCampoRequisito")
          End If

          ' In ogni caso: Statistiche
          .ChildTables.Add("Statistiche")

          ' The locale is passed only when the row has one. For signs it is also applied to the
          ' fraBLOB load.
          If Not String.IsNullOrEmpty(sLocale) Then
            .LoadParameters(String.Empty).Configuration("Locale") = sLocale
            If sOggetto = "norCartello" Then
              .LoadParameters("fraBLOB").Configuration("Locale") = sLocale
            End If
          End If
          ' Marks the load as collection-scoped for the default load parameters.
          .LoadParameters(String.Empty).Configuration("Raccolte") = "RACCOLTE"
        End With
      End If
      priCreateCommand = True
    Catch ex As Exception
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      priCreateCommand = False
    End Try
  End Function

  ''' <summary>
  ''' Carica l'elenco delle Raccolte
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function priLoadRaccolte() As Boolean
    ' Fills the Raccolta table from three independent syncs. A failed sync skips only its own kind
    ' of collection. Returns True only when the layout loaded and the grid was bound.
    priLoadRaccolte = False
    Try
      ' Radio column instead of check column, so only one collection can be selected.
      grdPreview.ColumnCheckVisible = False
      grdPreview.ColumnRadioVisible = True
      grdPreview.ColumnIconVisible = True

      ' If the layout cannot be loaded, nothing is synced or bound and the function returns False.
      ' The selection below is cleared anyway.
      If grdPreview.LoadLayout("RACCOLTE.MAN", True) Then
        Dim dtElenco As DataTable = Me.InternalDataSource.Tables("Raccolta")
        ' The third column groups rows by the key from grdPreview_GroupKeyGetter, which reads
        ' Tabella whatever that column shows.
        If grdPreview.AllColumns(2) IsNot Nothing Then
          With grdPreview.AllColumns(2)
            .GroupKeyGetter = AddressOf Me.grdPreview_GroupKeyGetter
            .GroupKeyToTitleConverter = AddressOf Me.grdPreview_GroupKeyToTitleConverter
            .Sortable = True
            .Groupable = True
          End With
        End If

        ' The sync fills norPericoloGruppoView in DataSource, and its rows are then copied into
        ' the flat summary table.
        If Jallavik.Macchine.App.DataObjectFactoryAssistant.Instance(factory).SyncRiepilogoRaccoltePericoli(Me.DataSource) Then
          ' Carica i pericoli
          If Me.DataSource.norPericoloGruppoView.Rows.Count > 0 Then
            For Each rig As cemfuDataSet.norPericoloGruppoViewRow In Me.DataSource.norPericoloGruppoView.Rows
              Dim sGruppoTematico As String = If(rig.IsGruppoTematicoNull, String.Empty, rig.GruppoTematico)
              Dim sLocalizzazione As String = If(rig.IsLocalizzazioneNull, String.Empty, rig.Localizzazione)
              Dim nTotale As Integer = If(rig.IsTotalePericoliNull, 0, rig.TotalePericoli)
              ' Groups with no name or no hazards are left out, so a row in the list always has
              ' something to export.
              If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso nTotale > 0 Then
                Dim riga As DataRow = dtElenco.NewRow
                riga("Tabella") = "norPericolo"
                riga("GruppoTematico") = sGruppoTematico
                ' DS is only meaningful for schemes, and hazards and signs leave it empty.
                riga("DS") = String.Empty
                riga("Localizzazione") = sLocalizzazione
                riga("TotaleElementi") = nTotale
                dtElenco.Rows.Add(riga)
              End If
            Next
          End If
        End If

        ' Same copy as for hazards, using norCartelloGruppoView and TotaleCartelli.
        If App.DataObjectFactoryAssistant.Instance(factory).SyncRiepilogoRaccolteCartelli(Me.DataSource) Then
          ' Carica i cartelli
          If Me.DataSource.norCartelloGruppoView.Rows.Count > 0 Then
            For Each rig As cemfuDataSet.norCartelloGruppoViewRow In Me.DataSource.norCartelloGruppoView.Rows
              Dim sGruppoTematico As String = If(rig.IsGruppoTematicoNull, String.Empty, rig.GruppoTematico)
              Dim sLocalizzazione As String = If(rig.IsLocalizzazioneNull, String.Empty, rig.Localizzazione)
              Dim nTotale As Integer = If(rig.IsTotaleCartelliNull, 0, rig.TotaleCartelli)
              If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso nTotale > 0 Then
                Dim riga As DataRow = dtElenco.NewRow
                riga("Tabella") = "norCartello"
                riga("GruppoTematico") = sGruppoTematico
                riga("DS") = String.Empty
                riga("Localizzazione") = sLocalizzazione
                riga("TotaleElementi") = nTotale
                dtElenco.Rows.Add(riga)
              End If
            Next
          End If
        End If

        ' Loads FascicoloTecnico and docFTVR, and each dossier of type SC1 or SC2 becomes one row.
        If App.DataObjectFactoryAssistant.Instance(factory).SyncSchemi(Me.DataSource) Then
          ' Carica gli schemi
          If Me.DataSource.FascicoloTecnico.Rows.Count > 0 Then
            For Each rig As cemfuDataSet.FascicoloTecnicoRow In Me.DataSource.FascicoloTecnico.Rows
              ' A missing type counts as SC2. Any type other than SC1 or SC2 is skipped.
              Dim sTipo As String = If(rig.IsTipoNull, "SC2", rig.Tipo)
              If sTipo = "SC1" Or sTipo = "SC2" Then
                ' Example: Tipo "SC1" with GUID g gives "docFTVR.SC1:g". priEsporta later splits
                ' this on ':' to get g back.
                Dim sTabella As String = String.Format("docFTVR.{0}:{1}", sTipo, rig.GUID.ToString)
                Dim sGruppoTematico As String = If(rig.IsTitoloNull, String.Empty, rig.Titolo)
                Dim sLocalizzazione As String = If(rig.IsLocalizzazioneNull, String.Empty, rig.Localizzazione)
                Dim scFTVR As cemfuDataSet.docFTVRRow = Me.DataSource.docFTVR.FindByGUID(rig.GUID)
                ' 2 when a matching docFTVR row exists, otherwise 1 (the dossier alone).
                Dim nTotale As Integer = If(scFTVR Is Nothing, 1, 2)
                If Not String.IsNullOrEmpty(sGruppoTematico) Then
                  Dim riga As DataRow = dtElenco.NewRow
                  Dim sDS As String = String.Empty
                  riga("Tabella") = sTabella
                  riga("GruppoTematico") = sGruppoTematico
                  ' Unknown when there is no docFTVR row, generic when it has neither GUID_Norma
                  ' nor GUID_norPericolo, and specific otherwise.
                  If scFTVR Is Nothing Then
                    sDS = Framework.App.BaseApp.GetString("Sconosciuto")
                  ElseIf scFTVR.IsGUID_NormaNull AndAlso scFTVR.IsGUID_norPericoloNull Then
                    sDS = Framework.App.BaseApp.GetString("Generico")
                  Else
                    sDS = Framework.App.BaseApp.GetString("Specifico")
                  End If
                  riga("DS") = sDS
                  riga("Localizzazione") = sLocalizzazione
                  riga("TotaleElementi") = nTotale
                  dtElenco.Rows.Add(riga)
                End If
              End If
            Next
          End If
        End If

        ' The filter is set before binding so the first display already matches the selected tab.
        grdPreview.BindingSourceInstance.Filter = GetFilter()
        grdPreview.SetDataSource(Me.InternalDataSource, "Raccolta")
        priLoadRaccolte = True
      End If
      ' Clearing the selection raises SelectedIndexChanged, which leaves buOk disabled until the
      ' user picks a row.
      grdPreview.SelectedIndex = -1
    Catch ex As Exception
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      priLoadRaccolte = False
    End Try

  End Function

  ''' <summary>
  ''' Releases the dataset, detaches the command handlers and unsubscribes from the logger, which
  ''' holds this form as a listener.
  ''' </summary>
  Private Sub frmExportRaccoltaGenerica_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    If dsDataSource IsNot Nothing Then
      dsDataSource.Dispose()
      dsDataSource = Nothing
    End If
    If InternalCommand IsNot Nothing Then
      RemoveHandler InternalCommand.ExceptionThrown, AddressOf command_ExceptionThrown
      RemoveHandler CType(InternalCommand, ICommandTransfer).OperationStateChanged, AddressOf command_OperationStateChanged
      RemoveHandler InternalCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
      RemoveHandler InternalCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged
    End If
    Framework.App.BaseApp.Current.GlobalLogger.UnSubscribe(Me)
    deleLogClearedDelegate = Nothing
    deleLogEventTriggeredDelegate = Nothing
  End Sub

  Private Sub frmExportRaccoltaGenerica_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' The configuration button appears only for the values "ALL" and "EXP".
    buExportConfig.Visible = sSystemConfigValue = "ALL" Or sSystemConfigValue = "EXP"
    priLoadRaccolte()
  End Sub

  Private Sub grdPreview_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdPreview.SelectedIndexChanged
    ' OK needs both a selected row and a file name that is not blank.
    buOk.Enabled = grdPreview.SelectedIndex <> -1 And Not String.IsNullOrEmpty(txtFileName.Text.Trim)
  End Sub

  ''' <summary>
  ''' Replaces the raw Tabella value with a localized label. Each scheme row shows its type, not its
  ''' GUID.
  ''' </summary>
  Private Sub grdPreview_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdPreview.CustomAspectToStringConverting
    If e.Value IsNot Nothing Then
      Select Case e.Value.ToString
        Case "norPericolo"
          e.Format = Framework.App.BaseApp.GetString("Pericoli")
        Case "norCartello"
          e.Format = Framework.App.BaseApp.GetString("Cartelli")
        Case Else
          If e.Value.ToString.StartsWith("docFTVR.SC1") Then
            e.Format = Framework.App.BaseApp.GetString("Schema (per requisito)")
          ElseIf e.Value.ToString.StartsWith("docFTVR.SC2") Then
            e.Format = Framework.App.BaseApp.GetString("Schema (per pericolo)")
          Else
            e.Format = Framework.App.BaseApp.GetString("<sconosciuto>")
          End If
      End Select
    End If
  End Sub

  ''' <summary>
  ''' Scheme rows are grouped by type prefix so their GUIDs do not produce one group per row. Errors
  ''' give the empty key instead of breaking the grid.
  ''' </summary>
  Private Function grdPreview_GroupKeyGetter(ByVal rowObject As Object) As Object
    Try
      Dim dr As DataRow = grdPreview.ObjectToDataRow(rowObject)
      If dr IsNot Nothing Then
        Dim sTabella As String = dr("Tabella").ToString
        If sTabella.StartsWith("docFTVR.SC1") Then
          Return "docFTVR.SC1"
        ElseIf sTabella.StartsWith("docFTVR.SC2") Then
          Return "docFTVR.SC2"
        Else
          Return sTabella
        End If
      Else
        Return String.Empty
      End If
    Catch ex As Exception
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Uses the same localized labels as the cell text, so group headers and cells read the same.
  ''' </summary>
  Private Function grdPreview_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
    Try
      If groupKey IsNot Nothing Then
        Select Case groupKey.ToString
          Case "norPericolo"
            Return Framework.App.BaseApp.GetString("Pericoli")
          Case "norCartello"
            Return Framework.App.BaseApp.GetString("Cartelli")
          Case Else
            If groupKey.ToString.StartsWith("docFTVR.SC1") Then
              Return Framework.App.BaseApp.GetString("Schema (per requisito)")
            ElseIf groupKey.ToString.StartsWith("docFTVR.SC2") Then
              Return Framework.App.BaseApp.GetString("Schema (per pericolo)")
            Else
              Return Framework.App.BaseApp.GetString("<sconosciuto>")
            End If
        End Select
      Else
        Return Framework.App.BaseApp.GetString("<sconosciuto>")
      End If
    Catch ex As Exception
      Return Framework.App.BaseApp.GetString("<sconosciuto>")
    End Try
  End Function

  ''' <summary>
  ''' Returns the ImageList index for the row type, or -1 for no icon, including when the row cannot
  ''' be read.
  ''' </summary>
  Private Sub grdPreview_ImageGetting(sender As Object, e As DataListViewValueCancelEventArgs) Handles grdPreview.ImageGetting
    Try
      Dim sTabella As String = grdPreview.ObjectToDataRow(e.RowObject)("Tabella").ToString
      Select Case sTabella
        Case "norPericolo"
          e.Value = 0
        Case "norCartello"
          e.Value = 1
        Case Else
          If sTabella.StartsWith("docFTVR.SC1") Then
            e.Value = 2
          ElseIf sTabella.StartsWith("docFTVR.SC2") Then
            e.Value = 3
          Else
            e.Value = -1
          End If
      End Select
    Catch ex As Exception
      e.Value = -1
    End Try
  End Sub

  ''' <summary>
  ''' Only a confirmed dialog with a non-empty name updates the file name. OK is then enabled if a
  ''' row is selected.
  ''' </summary>
  Private Sub buBrowse_Click(sender As System.Object, e As System.EventArgs) Handles buBrowse.Click
    If diaSave.ShowDialog = Windows.Forms.DialogResult.OK Then
      If Not String.IsNullOrEmpty(diaSave.FileName) Then
        txtFileName.Text = diaSave.FileName
        buOk.Enabled = (grdPreview.SelectedIndex >= 0)
      End If
    End If
  End Sub

  ''' <summary>
  ''' priEsporta returns only when the export has finished or failed. Event 2601 is raised with the
  ''' file name only when the command exists and did not end Aborted.
  ''' </summary>
  Private Sub buOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOk.Click
    priEsporta()
    If InternalCommand IsNot Nothing AndAlso CType(InternalCommand, ICommandTransfer).OperationState <> enImpExpOperationState.Aborted Then
      If Framework.App.BaseApp.Current.EventMan.Generate(2601, txtFileName.Text) Then
        Framework.App.BaseApp.Current.EventMan.Display()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Cancel acts only while the command reports UpdatingDatabase. In any other state the click does
  ''' nothing.
  ''' </summary>
  Private Sub buCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCancel.Click
    If InternalCommand IsNot Nothing AndAlso CType(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.UpdatingDatabase Then
      InternalCommand.Canceled = True
      CType(InternalCommand, ICommandTransfer).OperationState = enImpExpOperationState.Aborted
    End If
  End Sub

  Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
    Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
  End Sub

  ''' <summary>
  ''' Reapplies the tab's filter to the grid's binding source on every tab change.
  ''' </summary>
  Private Sub tabFiltro_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles tabFiltro.SelectedTabChanged
    grdPreview.BindingSourceFilter = GetFilter()
  End Sub

#Region "Expconfig widget"

  ''' <summary>
  ''' Gathers the system and user settings whose key contains "export:config" or "import:config",
  ''' shows them in the configuration dialog and keeps the chosen set for the next command.
  ''' </summary>
  Private Sub buExportConfig_Click(sender As System.Object, e As System.EventArgs) Handles buExportConfig.Click
    ' RowFilter expression matched against the Dato column of the settings.
    Dim sFilter As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "

    ' Carica i datarow di tutte le configurazioni di sistema
    Dim dr As DataRow() = Framework.Users.clUtente.SystemUser.EsportaConfigurazione(sFilter, DataViewRowState.None)

    ' Inizializza il subWidget da mostrare all'utente, e disinizializza eventualmente gli user scope
    Dim sub_cfg As New frmSubExpImpAboutConfig
    ' TitleWin already holds a format string, and the button text and two localized verbs are
    ' inserted into it.
    sub_cfg.Text = buExportConfig.Text
    sub_cfg.TitleWin = String.Format(sub_cfg.TitleWin, buExportConfig.Text, Framework.App.BaseApp.GetString("Esportare").ToLower, Framework.App.BaseApp.GetString("Esportati su").ToLower)

    ' Riempie i valori di global e di user scope
    If dr IsNot Nothing AndAlso dr.Length > 0 Then
      For Each row As DataRow In dr
        Dim sKey As String = If(row.IsNull("Dato"), String.Empty, row("Dato").ToString.Trim)
        Dim sValue As String = If(row.IsNull("Valore"), String.Empty, row("Valore").ToString.Trim)
        If Not String.IsNullOrEmpty(sKey) AndAlso Not String.IsNullOrEmpty(sValue) Then
          sub_cfg.GlobalScope.Add(sKey, sValue)
        End If

      Next
    End If

    ' Carica i datarow di tutte le configurazioni dell'utente corrente, dentro allo userscope
    dr = Framework.Users.clUtente.CurrentUser.EsportaConfigurazione(sFilter, DataViewRowState.None)
    ' The current user's settings fill the user scope, with the same filtering rules.
    If dr IsNot Nothing AndAlso dr.Length > 0 Then
      For Each row As DataRow In dr
        Dim sKey As String = If(row.IsNull("Dato"), String.Empty, row("Dato").ToString.Trim)
        Dim sValue As String = If(row.IsNull("Valore"), String.Empty, row("Valore").ToString.Trim)
        If Not String.IsNullOrEmpty(sKey) AndAlso Not String.IsNullOrEmpty(sValue) Then
          sub_cfg.UserScope.Add(sKey, sValue)
        End If
      Next
    End If

    ' Cancel keeps the previous dicExportConfig. It only takes effect if no command exists yet,
    ' because priCreateCommand copies it only when building one.
    If sub_cfg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      dicExportConfig = sub_cfg.SelectedScope
    End If
    sub_cfg.Dispose()

  End Sub

  ''' <summary>
  ''' Shows the logger text collected since the last clear, read-only and without a Cancel button.
  ''' </summary>
  Private Sub buDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDetail.Click
    If Not String.IsNullOrEmpty(Me.DumpContent) Then
      Dim f As New Framework.UI.frmMsgBoxExtraInfo()
      f.Info = Me.DumpContent
      f.ReadOnlyInfo = True
      f.CancelVisible = False
      f.ShowDialog()
      f.Dispose()
    End If
  End Sub

#End Region

#Region "Implementazione IAppWinStyle"

  ''' <summary>
  ''' The title panel is the control that the application style treats as the window title.
  ''' </summary>
  Public ReadOnly Property TitleControls() As Control() Implements Framework.App.IAppWinStyle.TitleControls
    Get
      Return New Control() {panTitolo}
    End Get
  End Property

#End Region

#Region "Implementazione IGlobalExtendedLogger"

  ''' <summary>
  ''' Set in the constructor and cleared in FormClosed. The logger reads it through
  ''' LogClearedDelegate.
  ''' </summary>
  Private deleLogClearedDelegate As EventHandler(Of Framework.EventArgs(Of String)) = Nothing
#Disable Warning IDE1006 ' Naming Styles
  ReadOnly Property LogClearedDelegate() As EventHandler(Of Framework.EventArgs(Of String)) Implements Framework.Core.Log.IGlobalLoggerBaseListener.LogClearedDelegate
    Get
      Return deleLogClearedDelegate
    End Get
  End Property
#Enable Warning IDE1006 ' Naming Styles

  Private deleLogEventTriggeredDelegate As Framework.Core.Log.ExtendedLogEventTriggeredEventHandler(Of Framework.Core.Log.ExtendedLogEventArgs) = Nothing
#Disable Warning IDE1006 ' Naming Styles
  ReadOnly Property LogEventTriggeredDelegate() As Framework.Core.Log.ExtendedLogEventTriggeredEventHandler(Of Framework.Core.Log.ExtendedLogEventArgs) Implements Framework.Core.Log.IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
    Get
      Return deleLogEventTriggeredDelegate
    End Get
  End Property
#Enable Warning IDE1006 ' Naming Styles

  ''' <summary>
  ''' Mirrors the global logger's threshold, so this form receives whatever the logger is set to
  ''' emit.
  ''' </summary>
  ReadOnly Property MinimalSeverity() As Framework.Core.Log.enGlobalLoggerSeverity Implements Framework.Core.Log.IGlobalLoggerBaseListener.MinimalSeverity
    Get
      Return Framework.App.BaseApp.Current.GlobalLogger.MinimalSeverity
    End Get
  End Property

  ''' <summary>
  ''' Semicolon-separated list of the two areas this form listens to, matching the area names used
  ''' in command_OperationStateChanged.
  ''' </summary>
  ReadOnly Property TargetArea() As String Implements Framework.Core.Log.IGlobalLoggerBaseListener.TargetArea
    Get
      Return "Export;CheckFile"
    End Get
  End Property

#End Region

#Region "Implementazione IGlobalLoggerDumper"

  ''' <summary>
  ''' Combines the area list and the severity's enum name, separated by " - ".
  ''' </summary>
  ReadOnly Property DumpTitle() As String Implements Framework.Core.Log.IGlobalLoggerDumper.DumpTitle
    Get
      Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
    End Get
  End Property

  Private sDumpContent As String = String.Empty
  ''' <summary>
  ''' The setter also enables buDetail only while there is text to show.
  ''' </summary>
  Property DumpContent() As String Implements Framework.Core.Log.IGlobalLoggerDumper.DumpContent
    Get
      Return sDumpContent
    End Get
    Protected Set(ByVal value As String)
      sDumpContent = value
      buDetail.Enabled = Not String.IsNullOrEmpty(Me.DumpContent)
    End Set
  End Property

  ''' <summary>
  ''' Clearing any area empties the dump, but only the label for that area is blanked.
  ''' </summary>
  Private Sub priOnLogCleared(ByVal sender As Object, ByVal e As Framework.EventArgs(Of String))
    Me.DumpContent = String.Empty
    If e.Value = "CheckFile" Then
      labFileError.Text = String.Empty
    ElseIf e.Value = "Export" Then
      labProgresso.Text = String.Empty
    End If
  End Sub

  ''' <summary>
  ''' Appends every event to the dump. For INFO and above, it shows the first non-empty line on the
  ''' label of its area. Example: "Errore" followed by a newline and details shows just "Errore".
  ''' CheckFile events also set the severity icon.
  ''' </summary>
  Private Sub priOnLogEventTriggered(ByVal sender As Object, ByVal e As Framework.Core.Log.ExtendedLogEventArgs)
    Me.DumpContent &= e.Text

    If e.Severity >= Framework.Core.Log.enGlobalLoggerSeverity.INFO Then
      Application.DoEvents()
      Dim s() As String = e.Text.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
      If s IsNot Nothing AndAlso s.Length > 0 Then
        If e.TargetArea = "CheckFile" Then
          picFileError.Image = Framework.Core.Log.clGlobalLogger.SeverityPictureSize16(e.Severity)
          labFileError.Text = s(0)
        ElseIf e.TargetArea = "Export" Then
          labProgresso.Text = s(0)
        End If
      End If

      Application.DoEvents()
    End If

  End Sub

#End Region

End Class

End Namespace
