' A Windows Forms dialog that reads machine records from an export file, lets the user pick which
' ones to bring in, and imports them into the local cemfuDataSet. Choosing a file calls
' priPreview, which loads it into DataSourceExternal through a command from priGetCommand, checks
' the file version and fills the grid. Checking rows builds SelectedKeys. In legacy mode buOk runs
' priImport, which imports the pre sub-tables, then each selected machine, then the post
' sub-tables. Every command gets five event handlers in priGetCommand, and its caller must remove
' them and dispose it. The form also listens to the global logger for three areas, showing their
' lines in labels and collecting them into DumpContent for the details button.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.App.UI.Forms
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.UI.Forms
Imports Jallavik.Framework.Users
Imports System.Text

Namespace Import

    Partial Public Class frmImportMacchina
        Implements IFactoryConsumer
        Implements IGlobalLoggerExtendedListener
        Implements IGlobalLoggerDumper
        Implements IAppWinStyle

#Region " Shared "

        ''' <summary>
        ''' Handles failures raised both by the command and by its Progress object. It reports event
        ''' 2702 with the exception and the file name, then marks the command Aborted. The Finally
        ''' block in priImport reads that state, so it skips the closing message, and buOk_Click
        ''' raises no completion event.
        ''' </summary>
        Private Sub command_ExceptionThrown(ByVal sender As DataObjectCommand, ByVal e As ExceptionThrownEventArgs)

            Dim cmdImportCommand As ICommandImporter = DirectCast(sender, ICommandImporter)
            BaseApp.Current.EventMan.Generate(2702, e.Exception, cmdImportCommand.FileName)
            BaseApp.Current.EventMan.Display()

            cmdImportCommand.OperationState = enImpExpOperationState.Aborted

        End Sub

        ''' <summary>
        ''' Turns each command state into a log line in the Import or CheckFile area. Those lines
        ''' reach priLogEventTriggered, which copies them into the labels. The DoEvents calls around
        ''' the switch let the form repaint while the import runs synchronously on the UI thread.
        ''' SubNew is the one state that sets the labels directly.
        ''' </summary>
        Private Sub command_OperationStateChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            Application.DoEvents()

            Dim cmdImportCommand As ICommandImporter = DirectCast(sender, ICommandImporter)
            Select Case cmdImportCommand.OperationState
                Case enImpExpOperationState.Aborted
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.critical, BaseApp.GetString("Operazione di importazione annullata."))
                    ' Generate returns whether the event was produced, and Display is only called
                    ' in that case.
                    If BaseApp.Current.EventMan.Generate(2704) Then BaseApp.Current.EventMan.Display()
                Case enImpExpOperationState.CheckFile
                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Controllo validità del file {0}...", cmdImportCommand.FileName))
                Case enImpExpOperationState.Completed
                    ' The command's IsSimulation flag is copied from the form in priGetCommand, so
                    ' the wording follows the simulation checkbox as it was when the command was
                    ' built.
                    If Not cmdImportCommand.IsSimulation Then
                        BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Importazione effettuata con successo."))
                    Else
                        BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("La simulazione dell'importazione è stata completata con successo."))
                    End If
                Case enImpExpOperationState.ProcessingData
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Importazione elementi in corso..."))
                Case enImpExpOperationState.UpdatingDatabase
                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.Info, BaseApp.GetString("Salvataggio elementi in corso..."))
                Case enImpExpOperationState.ProcessingFile
                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetStringFormat("Caricamento del file {0}...", cmdImportCommand.FileName))
                Case enImpExpOperationState.SubNew
                    labProgresso.Text = BaseApp.GetString("Scegli un file per iniziare l'importazione.")
                    labFileError.Text = BaseApp.GetString("Nessun file selezionato.")
                    picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)
            End Select

            Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Shows the overall percentage in two places. The label formats the raw value through
        ''' sStatus, so 42.7 prints as 42.7. The progress bar receives Fix(42.7) = 42, truncated
        ''' toward zero. The value must lie within the bar's Minimum..Maximum, or setting Value
        ''' throws.
        ''' </summary>
        Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            Application.DoEvents()

            If sender IsNot Nothing AndAlso TypeOf sender Is DataObjectCommandProgress Then

                Dim cmdProgress As DataObjectCommandProgress = DirectCast(sender, DataObjectCommandProgress)
                labProgresso.Text = String.Format(sStatus, cmdProgress.GlobalProgress)
                proProgresso.Value = CInt(Fix(cmdProgress.GlobalProgress))

            End If

            Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Asks the user how to resolve a conflict between an incoming record (ExternalData) and
        ''' the matching database record (DatabaseData). One frmImportMessage instance is reused and
        ''' seeded with the command's current choice. OK copies the choice and the skip flag back
        ''' into the event args. Any other result aborts the command and sets Canceled, which stops
        ''' the key loop in priImport and every later call to priImportReferenceTable.
        ''' </summary>
        Private Sub command_RequestUserFeedBack(ByVal sender As Object, ByVal e As RequestUserFeedBackEventArgs)

            FormQuestion.UserFeedback = e.UserFeedBack
            FormQuestion.Init(DirectCast(e.ExternalData, Dictionary(Of String, Object)), DirectCast(e.DatabaseData, Dictionary(Of String, Object)))

            If FormQuestion.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                e.SkipFeedBack = FormQuestion.SkipWindows
                e.UserFeedBack = FormQuestion.UserFeedback

            Else

                DirectCast(sender, DataObjectCommandImpExp).OperationState = enImpExpOperationState.Aborted
                DirectCast(sender, DataObjectCommandImpExp).Canceled = True

            End If

            ' Runs on both paths. After a dismissal, e.UserFeedBack still holds the value the
            ' command proposed.
            priLogOverWrite(e)

        End Sub

#End Region

#Region " IFactoryConsumer Implementation "

        ''' <summary>
        ''' Created on first read from FactoryConfiguration and FactoryDataPath, unless a factory
        ''' was assigned earlier through the setter.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Factory() As Global.Jallavik.DataObjects.Library.DataObjectFactory
            Get
                If cFactory Is Nothing Then _
                    cFactory = New Global.Jallavik.DataObjects.Library.DataObjectFactory(FactoryConfiguration, FactoryDataPath)
                Return cFactory
            End Get
            Set(ByVal value As Global.Jallavik.DataObjects.Library.DataObjectFactory)
                cFactory = value
            End Set
        End Property

        ''' <summary>
        ''' Fixed configuration name handed to the DataObjectFactory constructor.
        ''' </summary>
        Public ReadOnly Property FactoryConfiguration() As String Implements Interfaces.IFactoryConsumer.FactoryConfiguration
            Get
                Return "cemfu.sqlclient"
            End Get
        End Property

        ''' <summary>
        ''' Used by priImport both to create the main data object and as the first child table of
        ''' each per-machine run.
        ''' </summary>
        Public ReadOnly Property DataMemberTable() As String Implements Interfaces.IFactoryConsumer.DataMemberTable
            Get
                Return "Macchina"
            End Get
        End Property

        ''' <summary>
        ''' The application's install folder, passed to the factory as its data path.
        ''' </summary>
        Public ReadOnly Property FactoryDataPath() As String Implements Interfaces.IFactoryConsumer.FactoryDataPath
            Get
                Return My.Application.Info.DirectoryPath
            End Get
        End Property

        ''' <summary>
        ''' The destination dataset of the import, created on first access and kept for the form's
        ''' lifetime. priPreview fills its fraVersione table, and each Execute call writes into it.
        ''' </summary>
        Public ReadOnly Property ConsumerDataSource() As System.Data.DataSet Implements Interfaces.IFactoryConsumer.ConsumerDataSource
            Get
                If Me.dsConsumerDataSource Is Nothing Then
                    Me.dsConsumerDataSource = New Jallavik.Macchine.Datasets.cemfuDataSet()
                End If
                Return Me.dsConsumerDataSource
            End Get
        End Property

        ''' <summary>
        ''' Has no field of its own; it reads and writes the text box, so priGetCommand and
        ''' Parameters see whatever the box shows at that moment.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property FileName() As String
            Get
                FileName = txtFileName.Text
            End Get
            Set(ByVal value As String)
                txtFileName.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Set by buBrowse_Click from the file dialog: filter index 1 means compressed.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsCompress() As Boolean
            Get
                Return Me.boCompress
            End Get
            Set(ByVal value As Boolean)
                Me.boCompress = value
            End Set
        End Property

        ''' <summary>
        ''' The setter also shows the simulation warning and relabels the OK button, so the UI
        ''' changes whenever cheSimulation toggles this property.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property IsSimulation() As Boolean
            Get
                Return Me.boSimulation
            End Get
            Set(ByVal value As Boolean)
                boSimulation = value

                labAvvisoSimulato.Visible = boSimulation

                If boSimulation Then
                    buOk.Text = BaseApp.GetString("&Simula")
                Else
                    buOk.Text = BaseApp.GetString("&Importa")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Created empty on first read. The order matters: machines with flLinea set are inserted
        ''' at the front, so priImport processes them before the others.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property SelectedKeys() As List(Of Guid)
            Get
                If Me.lisSelectedKeys Is Nothing Then _
                    Me.lisSelectedKeys = New List(Of Guid)
                Return Me.lisSelectedKeys
            End Get
            Set(ByVal value As List(Of Guid))
                Me.lisSelectedKeys = value
            End Set
        End Property

        ''' <summary>
        ''' The dataset the command loads the file into; priGetCommand assigns it to
        ''' cmdImportCommand.dsExternal. The grid, buAll_Click and priCheckLegacy all read the
        ''' loaded tables from here.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property DataSourceExternal() As Jallavik.Macchine.Datasets.cemfuDataSet
            Get
                If Me.dsExternal Is Nothing Then
                    Me.dsExternal = New Jallavik.Macchine.Datasets.cemfuDataSet()
                End If
                Return Me.dsExternal
            End Get
        End Property

        ''' <summary>
        ''' Yields, in the fixed order below, the reference tables that the user left enabled in
        ''' lisSubTables. For example, lisSubTables {"Norma","fraBLOB"} gives {"fraBLOB","Norma"}.
        ''' It returns Nothing rather than an empty list when none match.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property PreSubTables As List(Of String)
            Get

                Dim sRequestedSubTables() As String = New String() {"fraBLOB", "norPericolo", "norCartello", "Norma"}

                Dim lisRequestedSubTables As List(Of String) = Nothing
                ' The loop follows sRequestedSubTables, not lisSubTables, so the import order
                ' never depends on how the user's list is ordered.
                For Each sTable As String In sRequestedSubTables
                    If Me.lisSubTables.Contains(sTable) Then
                        If lisRequestedSubTables Is Nothing Then
                            lisRequestedSubTables = New List(Of String) From {sTable}
                        Else
                            lisRequestedSubTables.Add(sTable)
                        End If
                    End If
                Next

                Return lisRequestedSubTables

            End Get
        End Property

        ''' <summary>
        ''' Adds relRTFAllegato as a post-machine table only when fraBLOB is enabled, and returns
        ''' Nothing otherwise.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property PostSubTables As List(Of String)
            Get

                Dim lisRequestedSubTables As List(Of String) = Nothing
                If Me.lisSubTables.Contains("fraBLOB") Then
                    lisRequestedSubTables = New List(Of String) From {"relRTFAllegato"}
                End If

                Return lisRequestedSubTables

            End Get
        End Property

        ''' <summary>
        ''' Builds a new dictionary with lowercase keys on every read, adding each entry only when
        ''' its value is set. For example, a compressed, non-simulated file with no keys chosen yet
        ''' gives presubtables, postsubtables (if fraBLOB is on), filename and iscompress, and no
        ''' issimulation or selectedkeys.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property Parameters() As System.Collections.Generic.Dictionary(Of String, Object)
            Get

                ' The capacity of 10 only preallocates space; at most eight entries are ever
                ' added.
                Dim dicParameters As Dictionary(Of String, Object) = New Dictionary(Of String, Object)(10)

                Dim lisPreSubTables As List(Of String) = Me.PreSubTables
                Dim lisPostSubTables As List(Of String) = Me.PostSubTables

                If lisPreSubTables IsNot Nothing Then
                    dicParameters.Add("presubtables", lisPreSubTables)
                End If

                If lisPostSubTables IsNot Nothing Then
                    dicParameters.Add("postsubtables", lisPostSubTables)
                End If

                If Not String.IsNullOrEmpty(Me.FileName) Then
                    dicParameters.Add("filename", Me.FileName)
                End If

                If Me.IsCompress Then
                    dicParameters.Add("iscompress", True)
                End If

                If Me.IsSimulation Then
                    dicParameters.Add("issimulation", True)
                End If

                ' Tests the backing field rather than SelectedKeys, so reading Parameters does not
                ' create an empty list as a side effect.
                If Me.lisSelectedKeys IsNot Nothing Then
                    dicParameters.Add("selectedkeys", Me.SelectedKeys)
                End If

                If Me.dsExternal IsNot Nothing Then
                    dicParameters.Add("dsexternal", Me.dsExternal)
                End If

                ' Tests cFactory for the same reason: reading Factory here would otherwise build a
                ' factory just to report it.
                If Me.cFactory IsNot Nothing Then
                    dicParameters.Add("factory", Me.Factory)
                End If

                Return dicParameters

            End Get
        End Property

#End Region

#Region " Variables "

        ''' <summary>
        ''' The sub-tables the user allows, edited through buSubExpChoose. Both PreSubTables and
        ''' PostSubTables read it, and priImportReferences filters against it again at run time.
        ''' </summary>
        Private lisSubTables As List(Of String) = New List(Of String) From {"norPericolo", "norCartello", "fraBLOB", "AziendaLogo", "Norma"}
        Private lisSelectedKeys As List(Of Guid) = Nothing
        ''' <summary>
        ''' Filled in the constructor. The values "ALL" and "IMP" make buImportConfig visible in the
        ''' Load handler.
        ''' </summary>
        Private sSystemConfigValue As String = String.Empty
        ''' <summary>
        ''' Localized template with a {0} slot that receives the global progress percentage.
        ''' </summary>
        Private sStatus As String = String.Empty
        Private cFactory As Global.Jallavik.DataObjects.Library.DataObjectFactory = Nothing
        Private boCompress As Boolean
        Private boSimulation As Boolean
        Private dsExternal As Jallavik.Macchine.Datasets.cemfuDataSet
        Private dsConsumerDataSource As Jallavik.Macchine.Datasets.cemfuDataSet = Nothing
        ''' <summary>
        ''' Created lazily by FormQuestion and reused for every conflict prompt.
        ''' </summary>
        Private frmQuestion As frmImportMessage

#End Region

#Region " Constructor "

        ''' <summary>
        ''' boLegacy decides the form's mode. In legacy mode buOk is wired to buOk_Click. Otherwise
        ''' buOk gets no handler, buCancel is relabelled and the progress panel is hidden.
        ''' </summary>
        Public Sub New(ByVal boLegacy As Boolean)

            ' La chiamata è richiesta da Progettazione Windows Form.
            InitializeComponent()

            ' In design mode the designer controls are built but nothing touches BaseApp.Current,
            ' the logger or the user configuration.
            If BaseApp.DesignMode Then Return

            BaseApp.FixDefaultFont(Me.Controls)

            If Not BaseApp.Current.ThemeMan Is Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' The current user's value wins when it is non-empty; otherwise the system user's
            ' value for the same key is used.
            sSystemConfigValue = If( _
                Not String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), _
                clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"), _
                clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config") _
            )

            sStatus = BaseApp.GetString("Importazione elementi in corso ({0}%)...")

            ' The delegates are set before Subscribe, so the listener properties already return
            ' them when the form registers. FormClosed also treats a non-null
            ' deleLogClearedDelegate as the mark that the form is still subscribed.
            deleLogClearedDelegate = AddressOf priLogCleared
            deleLogEventTriggeredDelegate = AddressOf priLogEventTriggered

            BaseApp.Current.GlobalLogger.Subscribe(Me)

            If boLegacy Then
                AddHandler buOk.Click, AddressOf buOk_Click
            Else
                buCancel.Text = BaseApp.GetString("C&hiudi")
                panProgresso.Visible = False
            End If

            grdPreview.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)

            hlpProv.HelpNamespace = BaseApp.HelpFile

            ' buBrowse_Click treats filter index 1 as the compressed format, so the default index
            ' also sets the default for IsCompress.
            diaOpen.Filter = BaseApp.Current.GetDialogFilter("IMPMAC")
            diaOpen.FilterIndex = 1
            diaOpen.AddExtension = True
            diaOpen.FileName = String.Empty

            picFileError.Image = clGlobalLogger.SeverityPictureSize16(enGlobalLoggerSeverity.Info)

        End Sub

        ''' <summary>
        ''' Unsubscribes only once: the delegate is set to Nothing afterwards, so a second close
        ''' does nothing.
        ''' </summary>
        Private Sub frmImportMacchina_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

            If deleLogClearedDelegate IsNot Nothing Then
                BaseApp.Current.GlobalLogger.UnSubscribe(Me)
                deleLogClearedDelegate = Nothing
                deleLogEventTriggeredDelegate = Nothing
            End If

        End Sub

        Private Sub frmImportMacchina_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

            ' The import configuration button is shown only for the two configuration values
            ' tested here. Or evaluates both comparisons, which is harmless for plain string
            ' tests.
            buImportConfig.Visible = sSystemConfigValue = "ALL" Or sSystemConfigValue = "IMP"

            grdPreview.ColumnCheckVisible = True
            grdPreview.ColumnRadioVisible = False
            grdPreview.ColumnIconVisible = True

            grdPreview.LoadLayout("DOC.PRO.MAC", True)

        End Sub

        ''' <summary>
        ''' Keeps SelectedKeys in step with the grid's checkboxes. An indeterminate state is forced
        ''' to unchecked first. A checked row adds its GUID once, at the front when flLinea is true
        ''' (a null flLinea counts as false). For example, checking A (false), B (true) and C
        ''' (false) gives [B, A, C]. Unchecking removes the key.
        ''' </summary>
        Private Sub grdPreview_CheckStatePutting(ByVal sender As Object, ByVal e As DataListViewCheckStateCancelEventArgs) Handles grdPreview.CheckStatePutting

            If e.CheckValue = System.Windows.Forms.CheckState.Indeterminate Then _
                e.CheckValue = Windows.Forms.CheckState.Unchecked

            If e.RowObject IsNot Nothing AndAlso TypeOf e.RowObject Is DataRowView Then

                Dim dr As DataRowView = DirectCast(e.RowObject, DataRowView)

                Select Case e.CheckValue
                    Case Windows.Forms.CheckState.Checked
                        Dim gKey As Guid = DirectCast(dr("GUID"), Guid)
                        If Not SelectedKeys.Contains(gKey) Then
                            Dim boLinea As Boolean = False
                            If Not dr.Row.IsNull("flLinea") Then boLinea = CBool(dr("flLinea"))
                            If boLinea Then
                                SelectedKeys.Insert(0, gKey)
                            Else
                                SelectedKeys.Add(gKey)
                            End If
                        End If
                    Case Windows.Forms.CheckState.Unchecked
                        Dim gKey As Guid = DirectCast(dr("GUID"), Guid)
                        If SelectedKeys.Contains(gKey) Then SelectedKeys.Remove(gKey)
                End Select

                ' OK needs at least one chosen machine and a file name. The non-short-circuit And
                ' evaluates both sides.
                buOk.Enabled = SelectedKeys.Count > 0 And FileName <> String.Empty

            End If

        End Sub

        ''' <summary>
        ''' Builds an Import command, attaches the five handlers and copies in the external dataset,
        ''' file name, compression and simulation flags. The caller owns the result: it must remove
        ''' the same five handlers and dispose it, as priPreview, priImport and buImportConfig_Click
        ''' do. If setup throws, the error is logged and Nothing is returned.
        ''' </summary>
        Private Function priGetCommand() As DataObjectCommandImpExp

            Dim cmdImportCommand As DataObjectCommandImpExp = New DataObjectCommandImpExp("Import")

            Try

                AddHandler cmdImportCommand.ExceptionThrown, AddressOf command_ExceptionThrown
                AddHandler cmdImportCommand.OperationStateChanged, AddressOf command_OperationStateChanged
                AddHandler cmdImportCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack
                ' The Progress object's failures go to the same handler as the command's own, so
                ' both end by marking the command Aborted.
                AddHandler cmdImportCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                AddHandler cmdImportCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                cmdImportCommand.dsExternal = Me.DataSourceExternal
                cmdImportCommand.FileName = Me.FileName
                cmdImportCommand.IsCompress = Me.IsCompress
                cmdImportCommand.IsSimulation = Me.IsSimulation

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.critical, ex)
                cmdImportCommand = Nothing

            End Try

            Return cmdImportCommand

        End Function

        ''' <summary>
        ''' Returns True only when the file loads, its version is accepted and it holds at least one
        ''' machine. Each run starts from a cleared state: the CheckFile and Import logs are
        ''' emptied, and the grid is detached and disabled. A command is used only for this check
        ''' and is disposed at the end, while the loaded rows remain in DataSourceExternal.
        ''' </summary>
        Private Function priPreview() As Boolean

            Dim bReturn As Boolean = False
            Dim cmdImportCommand As DataObjectCommandImpExp = Nothing

            Try

                BaseApp.Current.GlobalLogger.Clear("CheckFile")
                BaseApp.Current.GlobalLogger.Clear("Import")

                buOk.Enabled = False
                buImportConfig.Enabled = False
                grdPreview.SetDataSource(Nothing, String.Empty)
                grdPreview.Enabled = False
                grdPreview.SelectedIndex = -1

                cmdImportCommand = priGetCommand()

                labPreview.Text = BaseApp.GetString("Scegliere le macchine da importare:")

                If cmdImportCommand.LoadFile Then

                    Dim sExtraInfo As String = String.Empty

                    ' fraVersione is read from the database only while it is empty, so the query
                    ' runs once per form. CheckVersion compares the file against these rows.
                    If DirectCast(Me.ConsumerDataSource, Jallavik.Macchine.Datasets.cemfuDataSet).fraVersione.Rows.Count = 0 Then
                        Using adp As Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.fraVersioneTableAdapter = New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.fraVersioneTableAdapter()
                            adp.Fill(DirectCast(Me.ConsumerDataSource, Jallavik.Macchine.Datasets.cemfuDataSet).fraVersione)
                        End Using
                    End If

                    ' sExtraInfo is filled by CheckVersion and is only used for the details text
                    ' in the PreviousVersion case.
                    Dim enCheckVersionResult As enCheckFileVersion = cmdImportCommand.CheckVersion(Me.ConsumerDataSource, sExtraInfo)

                    ' Results ordered before Unknown count as readable; Unknown and anything after
                    ' it reject the file.
                    If enCheckVersionResult < enCheckFileVersion.Unknown Then

                        ' A file without a MacchinaProgettoView table is counted as having zero
                        ' machines, not as an error.
                        Dim iRowCount As Integer = If(Me.DataSourceExternal.Tables.Contains("MacchinaProgettoView"), Me.DataSourceExternal.Tables("MacchinaProgettoView").Rows.Count, 0)

                        If iRowCount > 0 Then

                            If buImportConfig.Visible Then _
                                buImportConfig.Enabled = True

                            grdPreview.SetDataSource(Me.DataSourceExternal, "MacchinaProgettoView")
                            grdPreview.Enabled = True
                            ' The count shown comes from Progress.ItemCount, filled while loading,
                            ' not from the row count just computed.
                            labPreview.Text = String.Format(BaseApp.GetString("Scegliere le macchine da importare. In totale il file contiene {0} elementi."), cmdImportCommand.Progress.ItemCount)

                            ' Each accepted result logs a different line. SameVersion is valid.
                            ' NextVersion warns that an older version wrote the file.
                            ' PreviousVersion warns that a newer version wrote it.
                            If enCheckVersionResult = enCheckFileVersion.SameVersion Then
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.Info, BaseApp.GetString("Il file è valido."))
                            ElseIf enCheckVersionResult = enCheckFileVersion.NextVersion Then
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.warning, BaseApp.GetString("Il file è valido, ma è stato generato da una vecchia versione."))
                            ElseIf enCheckVersionResult = enCheckFileVersion.PreviousVersion Then
                                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.warning, BaseApp.GetStringFormat("Il file è stato generato da una versione successiva: alcune funzioni potrebbero non essere disponibili! {0}Fai click sul pulsante 'Dettagli' per maggiori informazioni.", Environment.NewLine))
                                ' The assignment replaces rather than extends DumpContent, so the
                                ' log text just appended is swapped for the list of unavailable
                                ' functions, and buDetail becomes enabled.
                                Me.DumpContent = BaseApp.GetStringFormat("Funzioni non disponibili: {0}{1}", Environment.NewLine, sExtraInfo)
                            End If

                            labProgresso.Text = BaseApp.GetString("Scegliere le macchine dall'elenco per iniziare l'importazione.")

                            buAll.Enabled = True

                            bReturn = True

                            ' priCheckLegacy returns False when legacy documents were found or a
                            ' warning was already stored. The stored text is then shown under the
                            ' same key.
                            If Not priCheckLegacy(cmdImportCommand) Then _
                                priShowImportMessage(cmdImportCommand, "CEM4230500.import:config.CheckLegacy.Message")

                        Else

                            BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.critical, BaseApp.GetString("Questo file non contiene alcuna macchina."))
                            labProgresso.Text = BaseApp.GetString("Scegli un file per iniziare l'importazione.")

                        End If

                        ' Shown whenever the version check passes, including when the file has no
                        ' machines.
                        priShowImportMessage(cmdImportCommand, "CEM464.import:config.CheckVersion.Message")

                    Else

                        BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.critical, BaseApp.GetString("Il formato o la versione del file non è valido."))

                    End If

                Else

                    BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.critical, BaseApp.GetString("Non è stato possibile caricare il file."))

                End If

                proProgresso.Value = 0

            Catch ex As Exception

                bReturn = False
                BaseApp.Current.GlobalLogger.AppendLine("CheckFile", enGlobalLoggerSeverity.critical, BaseApp.GetString("Si è verificata un'eccezione non prevista."))
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                ' Mirrors priGetCommand: the same five handlers are removed before Dispose. The
                ' null check covers a failed priGetCommand.
                If Not cmdImportCommand Is Nothing Then

                    RemoveHandler cmdImportCommand.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cmdImportCommand.OperationStateChanged, AddressOf command_OperationStateChanged
                    RemoveHandler cmdImportCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack
                    RemoveHandler cmdImportCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cmdImportCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                    cmdImportCommand.Dispose()

                End If

            End Try

            Return bReturn

        End Function

        ''' <summary>
        ''' Returns the command's final state, or Aborted when no command could be built. The order
        ''' is: the Execute prompt, the pre reference tables, each selected machine, and then the
        ''' post reference tables. Cancel and feedback dismissal work through the command's Canceled
        ''' flag, which is tested between steps.
        ''' </summary>
        Private Function priImport() As enImpExpOperationState

            Dim enOpState As enImpExpOperationState = enImpExpOperationState.Aborted

            Dim cmdImportCommand As DataObjectCommandImpExp = Nothing
            Dim pDeleCancel As EventHandler = Nothing

            Try

                buOk.Enabled = False

                cmdImportCommand = priGetCommand()

                ' Declining the prompt skips every import step; the Finally block still runs.
                If priShowImportMessage(cmdImportCommand, "CEM464.import:config.Execute.Message") Then

                    ' While this handler is attached, buCancel aborts only during ProcessingData;
                    ' clicks in other states change nothing here. Because the import is
                    ' synchronous, the click is processed only inside the DoEvents calls in the
                    ' state and progress handlers.
                    pDeleCancel = Sub(ByVal sender As Object, ByVal e As EventArgs)
                                      If cmdImportCommand.OperationState = enImpExpOperationState.ProcessingData Then
                                          cmdImportCommand.Canceled = True
                                          cmdImportCommand.OperationState = enImpExpOperationState.Aborted
                                      End If
                                  End Sub
                    AddHandler buCancel.Click, pDeleCancel

                    priImportReferences(cmdImportCommand, Me.PreSubTables)

                    If Not cmdImportCommand.Canceled Then

                        ' One data object for the machine table is reused for every selected key.
                        Dim objImp As IDataObject(Of System.Data.DataSet) = Me.Factory.Create(Of System.Data.DataSet)(Me.DataMemberTable)

                        ' ChildTables is reset because priImportReferenceTable left its own table
                        ' list in it. Each machine run then covers the machine table and
                        ' Statistiche.
                        cmdImportCommand.ChildTables.Clear()
                        cmdImportCommand.ChildTables.Add(Me.DataMemberTable)
                        cmdImportCommand.ChildTables.Add("Statistiche")

                        ' Keys are taken in SelectedKeys order, so machines with flLinea set are
                        ' imported first.
                        For Each gKey As Guid In Me.SelectedKeys

                            ' Checked before each key. An abort from buCancel or from a dismissed
                            ' conflict prompt stops the loop at the next machine, not in the
                            ' middle of one.
                            If cmdImportCommand.Canceled Then Exit For

                            cmdImportCommand.KeyValue = gKey
                            cmdImportCommand.KeyType = enKeyType.Item

                            objImp.Execute(Me.ConsumerDataSource, cmdImportCommand)

                        Next

                    End If

                    ' Called even after a cancel. Each table run inside checks Canceled itself and
                    ' then executes nothing.
                    priImportReferences(cmdImportCommand, Me.PostSubTables)

                End If

            Catch ex As Exception

                BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.critical, ex)
                ' Reports event 2702 and aborts the import, so buOk_Click raises no 2701.
                If cmdImportCommand IsNot Nothing Then cmdImportCommand.LastException = ex

            Finally

                ' pDeleCancel stays Nothing when the Execute prompt was declined or setup failed
                ' before it was assigned.
                RemoveHandler buCancel.Click, pDeleCancel
                buOk.Enabled = True

                If cmdImportCommand IsNot Nothing Then

                    ' The state is read before Dispose; it is both the return value and the test
                    ' for showing the closing message.
                    enOpState = cmdImportCommand.OperationState

                    If enOpState <> enImpExpOperationState.Aborted Then _
                        priShowImportMessage(cmdImportCommand, "CEM464.import:config.Execute.Finally.Message")

                    RemoveHandler cmdImportCommand.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cmdImportCommand.OperationStateChanged, AddressOf command_OperationStateChanged
                    RemoveHandler cmdImportCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack
                    RemoveHandler cmdImportCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cmdImportCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                    cmdImportCommand.Dispose()

                End If

                ' Runs after every attempt, whether the import succeeded, failed or was canceled.
                Framework.UI.FormManager.FormManager.Current.OnReload()

            End Try

            Return enOpState

        End Function

        ''' <summary>
        ''' Runs the listed reference tables in order and returns how many actually executed. Names
        ''' missing from lisSubTables are skipped, and a Nothing or empty list gives 0. For example,
        ''' {"fraBLOB","Norma"} with both enabled and no cancel returns 2.
        ''' </summary>
        Private Function priImportReferences(ByRef cmdImportCommand As DataObjectCommandImpExp, ByRef lisRefSubTables As List(Of String)) As Integer

            Dim iSubTableImported As Integer = 0

            If lisRefSubTables IsNot Nothing AndAlso lisRefSubTables.Count > 0 Then

                For Each sSubTableToBeImported As String In lisRefSubTables
                    If Me.lisSubTables.Contains(sSubTableToBeImported) AndAlso priImportReferenceTable(cmdImportCommand, sSubTableToBeImported) Then _
                        iSubTableImported += 1
                Next

            End If

            Return iSubTableImported

        End Function

        ''' <summary>
        ''' Imports a whole table in one Execute call. KeyValue is Nothing and KeyType is Unknown,
        ''' so no single record is targeted. It returns False only when the command was already
        ''' canceled.
        ''' </summary>
        Private Function priImportReferenceTable(ByRef cmdImportCommand As DataObjectCommandImpExp, ByVal sRefSubTable As String) As Boolean

            Dim bReturn As Boolean = False

            If Not cmdImportCommand.Canceled Then

                Dim objImp As IDataObject(Of System.Data.DataSet) = Me.Factory.Create(Of System.Data.DataSet)(sRefSubTable)

                ' Child tables are the reference table plus Statistiche; priImport resets the list
                ' before its own runs.
                cmdImportCommand.ChildTables.Clear()
                cmdImportCommand.ChildTables.Add(sRefSubTable)
                cmdImportCommand.ChildTables.Add("Statistiche")

                cmdImportCommand.KeyValue = Nothing
                cmdImportCommand.KeyType = enKeyType.Unknown

                objImp.Execute(Me.ConsumerDataSource, cmdImportCommand)

                bReturn = True

            End If

            Return bReturn

        End Function

        ''' <summary>
        ''' Opens the import configuration editor. GlobalScope holds the entries stored in the
        ''' command, whose key list comes from ImportConfig("*") as a comma-separated string: "a,,b"
        ''' gives keys a and b. UserScope holds the user's saved export or import settings. OK
        ''' writes the chosen entries back into the command. It returns True whenever a command was
        ''' supplied, whatever the dialog result.
        ''' </summary>
        Private Function priSetImportConfig(ByRef cmdImportCommand As DataObjectCommandImpExp) As Boolean

            Dim boReturn As Boolean = False

            If cmdImportCommand IsNot Nothing Then

                Dim sConfiguration As String = cmdImportCommand.ImportConfig("*")
                Dim frmConfigurazione As frmSubExpImpAboutConfig = New frmSubExpImpAboutConfig()
                frmConfigurazione.SetUnCheckAsStringEmpty = True

                frmConfigurazione.Text = buImportConfig.Text
                frmConfigurazione.TitleWin = String.Format(frmConfigurazione.TitleWin, buImportConfig.Text, BaseApp.GetString("Importare").ToLower, BaseApp.GetString("Importati da").ToLower)

                If Not String.IsNullOrEmpty(sConfiguration) Then
                    For Each sKey As String In sConfiguration.Split(","c)
                        If Not String.IsNullOrEmpty(sKey) Then
                            Dim sValue As String = cmdImportCommand.ImportConfig(sKey)
                            ' Keys whose stored value is empty are left out of the editor.
                            If Not String.IsNullOrEmpty(sValue) Then frmConfigurazione.GlobalScope.Add(sKey, sValue)
                        End If
                    Next
                End If

                ' Matches saved settings whose Dato contains either configuration marker anywhere
                ' in the text.
                Dim sFilter As String = " Dato LIKE '%export:config%' OR Dato LIKE '%import:config%' "
                Dim edRows As DataRow() = clUtente.CurrentUser.EsportaConfigurazione(sFilter, DataViewRowState.None)
                If edRows IsNot Nothing AndAlso edRows.Length > 0 Then
                    For Each edRow As DataRow In edRows
                        Dim sDato As String = If(edRow.IsNull("Dato"), String.Empty, edRow("Dato").ToString.Trim)
                        Dim sValore As String = If(edRow.IsNull("Valore"), String.Empty, edRow("Valore").ToString.Trim)
                        ' Rows with an empty name or value after trimming are skipped.
                        If Not String.IsNullOrEmpty(sDato) AndAlso Not String.IsNullOrEmpty(sValore) Then _
                            frmConfigurazione.UserScope.Add(sDato, sValore)
                    Next
                End If

                If frmConfigurazione.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    For Each de As KeyValuePair(Of String, String) In frmConfigurazione.SelectedScope
                        cmdImportCommand.ImportConfig(de.Key) = de.Value
                    Next
                End If
                frmConfigurazione.Dispose()

                boReturn = True

            End If

            Return boReturn

        End Function

        ''' <summary>
        ''' Shows the message stored in the command's configuration under sKey and returns whether
        ''' to go on. With no command or no stored message it returns True without showing a dialog.
        ''' Only the Execute prompt offers Cancel, and only its result is used by priImport to
        ''' decide whether to import.
        ''' </summary>
        Private Function priShowImportMessage(ByRef cmdImportCommand As ICommandImporter, ByVal sKey As String) As Boolean

            Dim bContinue As Boolean = True

            If cmdImportCommand IsNot Nothing Then

                Dim sImportMessage As String = cmdImportCommand.ImportConfig(sKey)

                If Not String.IsNullOrEmpty(sImportMessage) Then

                    Dim frmMsgBox As Framework.UI.frmMsgBoxExtraInfo = New Framework.UI.frmMsgBoxExtraInfo()

                    frmMsgBox.Info = sImportMessage
                    frmMsgBox.ReadOnlyInfo = True
                    frmMsgBox.CancelVisible = sKey = "CEM464.import:config.Execute.Message"

                    bContinue = frmMsgBox.ShowDialog(Me) = Windows.Forms.DialogResult.OK
                    frmMsgBox.Dispose()

                End If

            End If

            Return bContinue

        End Function

        ''' <summary>
        ''' Returns False when a legacy-document warning applies. If one is already stored in the
        ''' command it is reused. Otherwise the FascicoloTecnico rows with the listed Tipo codes are
        ''' collected, and each CI is numbered, with a null CI written as &lt;null&gt;: rows "X1"
        ''' and null give "1) X1" and "2) &lt;null&gt;". The warning is logged and stored for
        ''' priShowImportMessage. Any exception returns True.
        ''' </summary>
        Private Function priCheckLegacy(ByRef cmdImportCommand As ICommandImporter) As Boolean

            Dim bContinue As Boolean = True

            Try

                Dim sLegacyMessage As String = cmdImportCommand.ImportConfig("CEM4230500.import:config.CheckLegacy.Message")

                If String.IsNullOrEmpty(sLegacyMessage) Then

                    If Me.DataSourceExternal.Tables.Contains("FascicoloTecnico") Then

                        Dim rTypes() As System.Data.DataRow = Me.DataSourceExternal.Tables("FascicoloTecnico").Select(" Tipo IN ('AS1','AS2','AX1','AX2','CKL') ")

                        If Not rTypes Is Nothing AndAlso rTypes.Length > 0 Then

                            Dim iCount As Integer = 1

                            Dim sfbWarningMessage As StringBuilder = New StringBuilder(BaseApp.GetString("I seguenti documenti del Fascicolo Tecnico non sono compatibili"))
                            sfbWarningMessage.AppendLine(":")
                            sfbWarningMessage.AppendLine()

                            For Each r As DataRow In rTypes
                                Dim sCI As String = If(r.IsNull("CI"), "<null>", r.Item("CI").ToString())
                                sfbWarningMessage.AppendFormat("{0}) ", iCount)
                                sfbWarningMessage.AppendLine(sCI)
                                iCount += 1
                            Next

                            sfbWarningMessage.AppendLine()
                            sfbWarningMessage.Append(BaseApp.GetString("I documenti elencati non potranno essere aperti o gestiti con questa versione del software"))

                            Dim sWarningMessage As String = sfbWarningMessage.ToString()

                            ' The Message area is one of this form's target areas, so the warning
                            ' also goes into DumpContent.
                            BaseApp.Current.GlobalLogger.Append("Message", enGlobalLoggerSeverity.warning, sWarningMessage)
                            cmdImportCommand.ImportConfig("CEM4230500.import:config.CheckLegacy.Message") = sWarningMessage

                            bContinue = False

                        End If

                    End If

                Else

                    bContinue = False

                End If

            Catch ex As Exception

                bContinue = True

            End Try

            Return bContinue

        End Function

        ''' <summary>
        ''' Writes the conflict decision at debug level, in the form "Macchina 'M1' ---&gt; Macchina
        ''' 'M1' : &lt;choice&gt;", only when the logger's threshold allows DBGInfo. Any failure,
        ''' such as a missing Table or CI entry, is swallowed, so logging can never interrupt the
        ''' prompt flow in command_RequestUserFeedBack.
        ''' </summary>
        Private Sub priLogOverWrite(ByVal e As RequestUserFeedBackEventArgs)

            Try

                If BaseApp.Current.GlobalLogger.MinimalSeverity <= enGlobalLoggerSeverity.DBGInfo Then

                    Dim sText As String = String.Format(
                    "{0} '{1}' ---> {2} '{3}' : {4}",
                    DirectCast(e.ExternalData, Dictionary(Of String, Object))("Table").ToString,
                    DirectCast(e.ExternalData, Dictionary(Of String, Object))("CI").ToString,
                    DirectCast(e.DatabaseData, Dictionary(Of String, Object))("Table").ToString,
                    DirectCast(e.DatabaseData, Dictionary(Of String, Object))("CI").ToString,
                    e.UserFeedBack.ToString
                    )

                    BaseApp.Current.GlobalLogger.AppendLine("Import", enGlobalLoggerSeverity.DBGInfo, sText)

                End If

            Catch ex As Exception

            End Try

        End Sub

#End Region

#Region " IGlobalLoggerExtendedListener implementation "

        ''' <summary>
        ''' Non-null from construction until FormClosed. These fields are what the logger listener
        ''' interface exposes, and they double as the subscription flag.
        ''' </summary>
        Private deleLogClearedDelegate As EventHandler(Of Framework.EventArgs(Of String)) = Nothing
        Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing

        ''' <summary>
        ''' Accumulates every logged line for this form's areas; buDetail_Click shows it.
        ''' </summary>
        Private sDumpContent As String = String.Empty

        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        ReadOnly Property LogClearedDelegate() As EventHandler(Of Framework.EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
            Get
                Return Me.deleLogClearedDelegate
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        ReadOnly Property MinimalSeverity() As Framework.Core.Log.enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
            Get
                ' Follows the global logger's threshold instead of keeping its own.
                Return BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        ReadOnly Property TargetArea() As String Implements IGlobalLoggerExtendedListener.TargetArea
            Get
                ' Semicolon-separated list of the log areas this form listens to:
                ' "Import;CheckFile;Message".
                Return "Import" & ";" & "CheckFile" & ";" & "Message"
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        ReadOnly Property LogEventTriggeredDelegate() As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return Me.deleLogEventTriggeredDelegate
            End Get
        End Property

        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        ReadOnly Property DumpTitle() As String Implements IGlobalLoggerDumper.DumpTitle
            Get
                ' Example: "Import;CheckFile;Message - " followed by the current minimal severity.
                Return String.Format("{0} - {1}", Me.TargetArea, Me.MinimalSeverity)
            End Get
        End Property

        ''' <summary>
        ''' Writing the content also enables buDetail only when there is text to show.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Property DumpContent() As String Implements IGlobalLoggerDumper.DumpContent
            Get
                Return Me.sDumpContent
            End Get
            Protected Set(ByVal value As String)
                Me.sDumpContent = value
                buDetail.Enabled = Not String.IsNullOrEmpty(Me.sDumpContent)
            End Set
        End Property

        ''' <summary>
        ''' Any clear empties the whole DumpContent, not just the text of the cleared area. The
        ''' label that belongs to that area is also blanked.
        ''' </summary>
        Private Sub priLogCleared(ByVal sender As Object, ByVal e As Framework.EventArgs(Of String))

            Me.DumpContent = String.Empty

            If e.Value = "CheckFile" Then
                labFileError.Text = String.Empty
            ElseIf e.Value = "Import" Then
                labProgresso.Text = String.Empty
            End If

        End Sub

        ''' <summary>
        ''' Appends every line to DumpContent, but updates the labels only from info severity up.
        ''' Only the first non-empty line is shown: the text is split on CR and LF with empty
        ''' entries dropped, so "a" CR LF "b" shows "a". CheckFile lines also set the severity icon,
        ''' and Message lines touch no label.
        ''' </summary>
        Private Sub priLogEventTriggered(ByVal sender As Object, ByVal e As ExtendedLogEventArgs)

            Me.DumpContent &= e.Text

            If e.Severity >= enGlobalLoggerSeverity.info Then

                Application.DoEvents()

                Dim asRows() As String = e.Text.Split(CType(Environment.NewLine, Char()), StringSplitOptions.RemoveEmptyEntries)

                If asRows IsNot Nothing AndAlso asRows.Length > 0 Then

                    If e.TargetArea = "CheckFile" Then

                        picFileError.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                        labFileError.Text = asRows(0)

                    ElseIf e.TargetArea = "Import" Then

                        labProgresso.Text = asRows(0)

                    End If

                End If

                Application.DoEvents()

            End If

        End Sub

#End Region

#Region " Form Events "

        ''' <summary>
        ''' FileName is set before priPreview, so the command built there copies it. After a
        ''' successful preview the Browse button stays disabled, so a form instance previews one
        ''' file.
        ''' </summary>
        Private Sub buBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBrowse.Click

            If diaOpen.ShowDialog = System.Windows.Forms.DialogResult.OK AndAlso _
               Not String.IsNullOrEmpty(diaOpen.FileName) Then

                Me.FileName = diaOpen.FileName
                Me.IsCompress = diaOpen.FilterIndex = 1

                If priPreview() Then _
                    buBrowse.Enabled = False

            End If

        End Sub

        ''' <summary>
        ''' Wired only in legacy mode, by AddHandler in the constructor. Event 2701 is raised unless
        ''' the import ended Aborted.
        ''' </summary>
        Private Sub buOk_Click(ByVal sender As Object, ByVal e As EventArgs)

            If priImport() <> enImpExpOperationState.Aborted Then
                If BaseApp.Current.EventMan.Generate(2701) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If

        End Sub

        Private Sub buHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buHelp.Click
            ' The help keyword is looked up for this form in the same help file set in the
            ' constructor.
            Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
        End Sub

        ''' <summary>
        ''' Created lazily by FormSubOptions and reused, so the dialog keeps its state between
        ''' openings.
        ''' </summary>
        Private frmSubOptions As frmSubExpImp = Nothing

        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Protected ReadOnly Property FormQuestion() As frmImportMessage
            Get
                If frmQuestion Is Nothing Then frmQuestion = New frmImportMessage()
                Return frmQuestion
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Localizable(False)> _
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Protected ReadOnly Property FormSubOptions() As frmSubExpImp
            Get
                If frmSubOptions Is Nothing Then frmSubOptions = New frmSubExpImp()
                Return frmSubOptions
            End Get
        End Property

        ''' <summary>
        ''' Hands the current sub-table list to the dialog and takes back its list whatever the
        ''' dialog result. The title template is filled with the import wording.
        ''' </summary>
        Private Sub buSubExpChoose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buSubExpChoose.Click

            Me.FormSubOptions.SubTabelle = Me.lisSubTables
            Me.FormSubOptions.TitleWin = String.Format(Me.FormSubOptions.TitleWin, BaseApp.GetString("Importare").ToLower, BaseApp.GetString("Importati da").ToLower)
            Me.FormSubOptions.ShowDialog(Me)

            Me.lisSubTables = Me.FormSubOptions.SubTabelle

        End Sub

        ''' <summary>
        ''' Selects every machine in the loaded view using the same ordering rule as the grid
        ''' handler, then ticks all grid rows. Duplicate keys are skipped here and in
        ''' grdPreview_CheckStatePutting, so the list stays unique whichever path adds a key. On any
        ''' error the grid is unticked and the selection cleared, so the two never disagree.
        ''' </summary>
        Private Sub buAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buAll.Click

            Try

                If Me.DataSourceExternal.Tables.Contains("MacchinaProgettoView") Then
                    Dim dt As DataTable = Me.DataSourceExternal.Tables("MacchinaProgettoView")
                    For Each dr As DataRow In dt.Rows
                        Dim gKey As Guid = DirectCast(dr("GUID"), Guid)
                        If Not SelectedKeys.Contains(gKey) Then
                            Dim boLinea As Boolean = False
                            If Not dr.IsNull("flLinea") Then boLinea = CBool(dr("flLinea"))
                            If boLinea Then
                                SelectedKeys.Insert(0, gKey)
                            Else
                                SelectedKeys.Add(gKey)
                            End If
                            ' Unlike the grid handler, this does not test FileName; rows only
                            ' exist after a file has been previewed.
                            buOk.Enabled = True
                        End If
                    Next
                End If

                grdPreview.CheckUnCheckAll(True)

            Catch ex As Exception

                grdPreview.CheckUnCheckAll(False)
                SelectedKeys.Clear()
                BaseApp.Current.GlobalLogger.Append(ex)

            End Try

        End Sub

        Private Sub cheSimulation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cheSimulation.CheckedChanged
            ' Goes through the property so the warning label and the OK button text follow the
            ' checkbox.
            Me.IsSimulation = cheSimulation.Checked
        End Sub

        ''' <summary>
        ''' Builds a throwaway command only to edit its import configuration. The handlers are
        ''' detached and the command disposed even if the editor throws.
        ''' </summary>
        Private Sub buImportConfig_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buImportConfig.Click

            Using cmdImportCommand As DataObjectCommandImpExp = priGetCommand()

                Try

                    priSetImportConfig(cmdImportCommand)

                Catch ex As Exception

                    BaseApp.Current.GlobalLogger.Append("Export", enGlobalLoggerSeverity.critical, ex)

                Finally

                    RemoveHandler cmdImportCommand.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cmdImportCommand.OperationStateChanged, AddressOf command_OperationStateChanged
                    RemoveHandler cmdImportCommand.RequestUserFeedBack, AddressOf command_RequestUserFeedBack
                    RemoveHandler cmdImportCommand.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
                    RemoveHandler cmdImportCommand.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged

                    cmdImportCommand.Dispose()

                End Try

            End Using

        End Sub

        ''' <summary>
        ''' Shows the collected log or the unavailable-function list read-only, with no Cancel
        ''' button.
        ''' </summary>
        Private Sub buDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buDetail.Click

            If Not String.IsNullOrEmpty(Me.DumpContent) Then

                Dim msg As Framework.UI.frmMsgBoxExtraInfo = New Framework.UI.frmMsgBoxExtraInfo()
                msg.Info = Me.DumpContent
                msg.ReadOnlyInfo = True
                msg.CancelVisible = False
                msg.ShowDialog()
                msg.Dispose()

            End If

        End Sub

#End Region

#Region " IAppWinStyle Implementation "

        ''' <summary>
        ''' Gives the window-style service panTitolo as the form's only title control.
        ''' </summary>
        Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
            Get
                TitleControls = New Control() {
                        Me.panTitolo
                    }
            End Get
        End Property

#End Region

    End Class
End Namespace
