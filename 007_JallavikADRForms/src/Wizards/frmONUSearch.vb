' Runs a wizard where the user picks an ONU row from a grid, sees its details and a report
' preview, and confirms to save a Doc that carries a new DocScheda built from that row. The
' constructor resets the CRUD flags, builds the controls and routes the three buttons through the
' ExecuteUICommand event. Init then creates the report manager and raises eSyncExternal, which
' loads the lookup tables and the ONU grid. NewItem or Sync produces Current, which is bound to
' the BindingSource, and fills the company and consultant grids; UpdateItem adds the DocScheda and
' saves through the shared adrman context. Init must succeed before NewItem, Sync or UpdateItem do
' anything, and Parameters must be set before NewItem or Sync read it.
#Region " Imports "

Imports System.ComponentModel
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Datasets.adrdataDataSetTableAdapters
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Reports
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.Menu

#End Region

Namespace Wizards
<CALVIVANWindow("docScheda.Wizard.ONU.pro", False)>
Partial Public Class frmONUSearch
    Implements IDataCRUDProperties(Of Doc, adrman), ISupportContextMenuClick, IDataCRUDEvents, IDataCRUDEvents(Of Doc), IDataCRUDOperations, IAppWinStyle, IVerySimpleBinderSource, IFormManagerSupport(Of OpenProFormEventArgs)

#Region " Fields "

    ''' <summary>
    ''' Preview control created by the first PrintPreviewControl call and refreshed, not recreated,
    ''' on later calls.
    ''' </summary>
    Private uPrw As ucPreview = Nothing
    Private rptReportManager As absReportMan = Nothing
    ''' <summary>
    ''' Empty means DefaultReport builds the report name from the current localisation instead of
    ''' returning this value.
    ''' </summary>
    Private sDefaultReport As String = String.Empty
    ''' <summary>
    ''' Row shown by uInfo and used for the report's record selection; it is set from the grid's
    ''' current ID or when the preview tab is entered.
    ''' </summary>
    Private rowSelectedONU As adrdataDataSet.ONURow = Nothing
    Private cBinder As Framework.UI.Data.clVerySimpleBinder = Nothing
    ''' <summary>
    ''' Open arguments; assigning them through Parameters may also bring in the connection key, the
    ''' context and the current Doc.
    ''' </summary>
    Private cParameters As OpenProFormEventArgs = Nothing
    Private boEnableControls As Boolean = True
    ''' <summary>
    ''' Lazily filled by the Context getter when still Nothing, or supplied by Parameters or the
    ''' company and consultant grid sync.
    ''' </summary>
    Private cContext As adrman = Nothing
    ''' <summary>
    ''' Always assign through Current, whose setter also points bsSource at the Doc so the binder
    ''' sees it.
    ''' </summary>
    Private cCurrent As Doc = Nothing
    ''' <summary>
    ''' Set once the Context getter has made its own context; while True, Parameters no longer
    ''' replaces the context.
    ''' </summary>
    Private boMustDisposeContext As Boolean = False
    ''' <summary>
    ''' Taken from the application in proInitControls; the Context getter uses it to choose the
    ''' connection whose factory creates adrman.
    ''' </summary>
    Private sConnectionKey As String = String.Empty
    ''' <summary>
    ''' Created only at run time in proInitControls; the Current setter writes into it, so Current
    ''' cannot be assigned before that.
    ''' </summary>
    Private bsSource As System.Windows.Forms.BindingSource
    ''' <summary>
    ''' The four CRUD state flags start False through InitializeCRUDOperations, which runs before
    ''' any control exists.
    ''' </summary>
    Private boIsInit As Boolean
    Private boIsSync As Boolean
    Private boIsModi As Boolean
    Private boIsDel As Boolean

#End Region

#Region " Costructors "

    ''' <summary>
    ''' Order matters: the flags are reset before InitializeComponent, and proInitControls runs
    ''' after it because it configures designer controls and wires the button commands.
    ''' </summary>
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeCRUDOperations()
        InitializeComponent()

        ' Aggiungere le Inizializzazioni dopo la chiamata InitializeComponent().
        proInitControls()

    End Sub

#End Region

#Region " Report "

    ''' <summary>
    ''' Init creates a report manager only while this is still Nothing, so a subclass can supply its
    ''' own before Init runs.
    ''' </summary>
    Public Property ReportManager As absReportMan
        Get
            Return Me.rptReportManager
        End Get
        Protected Set(value As absReportMan)
            Me.rptReportManager = value
        End Set
    End Property

    Public Overridable Property DefaultReport As String
        Get
            ' Example: localisation "en" outside design mode gives "rptMateria.en", while "it", an
            ' empty value or design mode gives "rptMateria". The ".en" suffix is what
            ' ReportManager_ePreparingDataForReport checks to switch the report to the English
            ' data source.
            If String.IsNullOrEmpty(sDefaultReport) Then

                Dim sReport As String = "rptMateria"

                If Not BaseApp.DesignMode _
                   AndAlso Not String.IsNullOrEmpty(BaseApp.Localisation) _
                   AndAlso BaseApp.Localisation.ToLowerInvariant <> "it" Then

                    sReport &= "." & BaseApp.Localisation.ToLowerInvariant
                End If

                Return sReport
            Else

                Return sDefaultReport
            End If

        End Get
        Protected Set(value As String)

            sDefaultReport = value

        End Set
    End Property
    ''' <summary>
    ''' Handles every routed button command once: e.Managed stops a second handler from acting on
    ''' the same command. A sender that is none of the three buttons gives the command back by
    ''' resetting Managed and leaves Cancel False.
    ''' </summary>
    Private Sub frmONUSearch_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)

        If Not e.Managed Then

            Dim bSuccess As Boolean = True
            e.Managed = True

            ' The save button runs the whole UpdateItem chain, including the DocScheda creation in
            ' eBeforeUpdate.
            If sender Is buNewDocMateria Then
                bSuccess = UpdateItem()
                ' Saved, the wizard closes; on failure it stays open.
                DialogResult = If(bSuccess, DialogResult.OK, DialogResult.None)
            ElseIf sender Is buCancel Then
                ' Cancel first undoes pending context changes, and only then closes the dialog
                ' with DialogResult.Cancel.
                bSuccess = Me.RollBack
                If bSuccess Then DialogResult = DialogResult.Cancel
            ElseIf sender Is buHelp Then
                Help.ShowHelp(DirectCast(Me, Control), Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(DirectCast(Me, Control)))
            Else
                e.Managed = False
            End If
            ' On failure the messages queued by EventMan are shown, and Cancel is set so
            ' OnExecuteUICommand reports False to its caller.
            If Not bSuccess Then
                BaseApp.Current.EventMan.Display()
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Creates the dataset on first read with EnforceConstraints off, so ONU and Safety rows loaded
    ''' one ID at a time by FillByID are not checked against dataset constraints.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property DataSource As adrdataDataSet
        Get
            If dsDataSource Is Nothing Then
                dsDataSource = New adrdataDataSet
                dsDataSource.EnforceConstraints = False
            End If
            Return dsDataSource
        End Get
        Set(value As adrdataDataSet)
            dsDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' If wiring throws part way, every handler is detached again and the error is logged, so the
    ''' form never keeps a partial set of command hooks.
    ''' </summary>
    Protected Overridable Sub InitializeCommands()
        Try

            AddHandler Me.ExecuteUICommand, AddressOf frmONUSearch_ExecuteUICommand
            ' Mono closes a dialog before its button's Click runs: the wizard closes once the sheet is saved.
            Me.buNewDocMateria.DialogResult = DialogResult.None
            ' All three buttons share cmd_Click, which raises ExecuteUICommand;
            ' frmONUSearch_ExecuteUICommand then tells them apart by sender.
            AddHandler Me.buNewDocMateria.Click, AddressOf Me.cmd_Click
            AddHandler Me.buCancel.Click, AddressOf Me.cmd_Click
            AddHandler Me.buHelp.Click, AddressOf Me.cmd_Click
            ' Closing the form undoes this wiring, including this FormClosed hook.
            AddHandler Me.FormClosed, AddressOf Me.frmONUSearch_FormClosed_Commands
        Catch ex As Exception
            RemoveHandler Me.ExecuteUICommand, AddressOf frmONUSearch_ExecuteUICommand
            RemoveHandler Me.buNewDocMateria.Click, AddressOf Me.cmd_Click
            RemoveHandler Me.buCancel.Click, AddressOf Me.cmd_Click
            RemoveHandler Me.buHelp.Click, AddressOf Me.cmd_Click
            RemoveHandler Me.FormClosed, AddressOf Me.frmONUSearch_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Detaches the command handlers added in InitializeCommands, and removes itself last so it
    ''' runs once per close.
    ''' </summary>
    Private Sub frmONUSearch_FormClosed_Commands(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)

        RemoveHandler Me.ExecuteUICommand, AddressOf frmONUSearch_ExecuteUICommand
        RemoveHandler Me.buNewDocMateria.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.buCancel.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.buHelp.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.FormClosed, AddressOf Me.frmONUSearch_FormClosed_Commands

    End Sub

    ''' <summary>
    ''' The sender must be a Control; its Name and Tag become the command name and value in
    ''' ExecuteUICommandCancelEventArgs.
    ''' </summary>
    Private Sub cmd_Click(sender As Object, e As EventArgs)

        Dim cCtrl As Control = DirectCast(sender, Control)
        OnExecuteUICommand(sender, cCtrl.Name, cCtrl.Tag)

    End Sub

#End Region

#Region " Init "

    ''' <summary>
    '''  Gestisce i dati da visualizzare nel frmONUSearch, che sono:
    ''' - ONU; - Safety
    ''' </summary>
    ''' <remarks></remarks>
    Private dsDataSource As adrdataDataSet = Nothing

#End Region

    ''' <summary>
    ''' Written from grid selection and tab selection; read by the report preparation handler and
    ''' passed to uInfo.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SelectedONU As adrdataDataSet.ONURow
        Get
            Return Me.rowSelectedONU
        End Get
        Protected Set(value As adrdataDataSet.ONURow)
            Me.rowSelectedONU = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property Binder As Framework.UI.Data.clVerySimpleBinder Implements IVerySimpleBinderSource.Binder
        Get
            Return Me.cBinder
        End Get
        Protected Set(value As Framework.UI.Data.clVerySimpleBinder)
            Me.cBinder = value
        End Set
    End Property

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property EnableControls As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Protected Friend Set(value As Boolean)
            If value <> Me.boEnableControls Then
                Me.boEnableControls = value
                For Each cCtrl As Control In Me.Controls
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds the DocScheda for the first ID the ONU grid reports as selected. The row is looked up
    ''' in the dataset and loaded by ID when missing; unlike proGetOnuRow, this fill leaves
    ''' ClearBeforeFill at its default and loads no Safety rows. The new sheet gets its own GUID and
    ''' is linked to cDoc, and cDoc's date is refreshed. Returns Nothing when cDoc is Nothing,
    ''' nothing is selected, or the ID is not found in the database.
    ''' </summary>
    Public Overridable Function OnNewItemDocScheda(ByRef cDoc As Doc) As DocScheda

        Dim cDocScheda As DocScheda = Nothing
        Dim lSelectedONU As IList(Of Integer) = Me.grdONU.SelectedItems

        ' Example: with selected IDs {42, 7}, only 42 is used and a sheet is built for that row
        ' alone.
        If cDoc IsNot Nothing AndAlso lSelectedONU.Count > 0 Then
            Dim iIDONU As Integer = lSelectedONU(0)
            Dim cOnuRow As adrdataDataSet.ONURow = Me.DataSource.ONU.FindByID(iIDONU)

            If cOnuRow Is Nothing Then
                Using cAdapter As New ONUTableAdapter
                    cAdapter.FillByID(Me.DataSource.ONU, iIDONU)
                End Using
                cOnuRow = Me.DataSource.ONU.FindByID(iIDONU)
            End If

            If cOnuRow IsNot Nothing Then
                ' The parent link is set both as the GUIDP_Doc key and as the Doc navigation
                ' reference, so the sheet is tied to the Doc whether the key or the reference is
                ' used.
                cDocScheda = New DocScheda(cOnuRow) With {.GUID = Guid.NewGuid}
                cDoc.dtDoc = Now
                cDocScheda.GUIDP_Doc = cDoc.GUID
                cDocScheda.Doc = cDoc
            End If
        End If

        Return cDocScheda

    End Function

    ''' <summary>
    ''' Sets the company grid to single choice with radio buttons and icons, then initialises it and
    ''' syncs it against the form's context. The context is passed through a local and written back,
    ''' so whatever the local holds after Sync becomes the form's context. A failed Init or Sync
    ''' disables the grid instead of raising; exceptions are only logged.
    ''' </summary>
    Private Sub priViewAziende()

        Try
            Me.grdAziende.ColumnCheckVisible = False
            Me.grdAziende.ColumnRadioVisible = True
            Me.grdAziende.ColumnIconVisible = True

            If Me.grdAziende.Init Then
                Dim cContext As adrman = Me.Context
                Dim bSynced As Boolean = Me.grdAziende.Sync(cContext)
                Me.Context = cContext
                If Not bSynced Then
                    Me.grdAziende.Enabled = False
                End If

            Else
                Me.grdAziende.Enabled = False
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Same sequence as priViewAziende for the consultant grid: radio selection, Init, Sync on the
    ''' shared context, write the context back, and disable the grid on failure.
    ''' </summary>
    Private Sub priViewConsulenti()

        Try
            Me.grdConsulenti.ColumnCheckVisible = False
            Me.grdConsulenti.ColumnRadioVisible = True
            Me.grdConsulenti.ColumnIconVisible = True

            If Me.grdConsulenti.Init Then
                Dim cContext As adrman = Me.Context
                Dim bSynced As Boolean = Me.grdConsulenti.Sync(cContext)
                Me.Context = cContext
                If Not bSynced Then
                    Me.grdConsulenti.Enabled = False
                End If

            Else
                Me.grdConsulenti.Enabled = False
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Fills four lookup tables into the shared dataset and only then hands the dataset to uInfo.
    ''' Any fill failure leaves uInfo with no data source and logs the error.
    ''' </summary>
    Private Sub priViewInfo()

        Try

            Using cAdapter As New adrPericoloTableAdapter
                cAdapter.Fill(Me.DataSource.adrPericolo)
            End Using

            Using cAdapter As New adrClasseTableAdapter
                cAdapter.Fill(Me.DataSource.adrClasse)
            End Using

            Using cAdapter As New EtichettaTableAdapter
                cAdapter.Fill(Me.DataSource.Etichetta)
            End Using

            Using cAdapter As New adrKemlerTableAdapter
                cAdapter.Fill(Me.DataSource.adrKemler)
            End Using

            Me.uInfo.DataSource = Me.DataSource

        Catch ex As Exception
            Me.uInfo.DataSource = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Raised by Init through OnSyncExternal. The lookup tables are loaded before the grid is
    ''' initialised and uInfo is generated, so uInfo already has its data when it first renders.
    ''' </summary>
    Private Sub frmONUSearch_eSyncExternal(ByVal sender As Object, _
                                              ByVal e As CancelEventArgs) _
                                              Handles Me.eSyncExternal

        'Caricamento riga ONU per visualizzazione HtmlDoc
        Me.priViewInfo()
        Me.grdONU.Init()
        Me.uInfo.Generate()

    End Sub

    ''' <summary>
    ''' The DocScheda creation in eBeforeUpdate is hooked only on the new-item path, so saving a Doc
    ''' opened through Sync adds no sheet.
    ''' </summary>
    Private Sub frmONUSearch_eAfterNewItem(sender As Object, ByVal e As CancelEventArgs(Of Doc)) Handles Me.eAfterNewItem

        AddHandler Me.eBeforeUpdate, AddressOf Me.frmONUSearch_eBeforeUpdate
        Me.priViewAziende()
        Me.priViewConsulenti()

    End Sub

    ''' <summary>
    ''' For an existing Doc the company and consultant grids are filled the same way as for a new
    ''' one.
    ''' </summary>
    Private Sub frmONUSearch_eAfterSync(ByVal sender As Object,
                                         ByVal e As CancelEventArgs(Of Doc)) _
                                         Handles Me.eAfterSync

        Me.priViewAziende()
        Me.priViewConsulenti()

    End Sub

    ''' <summary>
    ''' Builds the sheet for the current Doc and adds it to the context as a pending insert, then
    ''' replaces Parameters with arguments built from the old ones plus the sheet's GUID. When no
    ''' sheet can be built, Cancel makes OnBeforeUpdate return False and UpdateItem saves nothing.
    ''' </summary>
    Private Sub frmONUSearch_eBeforeUpdate(sender As Object, e As CancelEventArgs)

        Dim cDocScheda As DocScheda = Me.OnNewItemDocScheda(Me.Current)

        If cDocScheda IsNot Nothing Then
            Me.Context.DocScheda.Add(cDocScheda)
            Me.Parameters = New OpenProFormEventArgs(Me.Parameters, cDocScheda.GUID)
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' The first call prepares DefaultReport, stores it as the manager's ReportName and creates the
    ''' preview inside tab P4. Later calls prepare the stored ReportName again and refresh the
    ''' existing preview. Nothing happens without a manager that can preview; any failure, including
    ''' an exception, sends the user back to tab P1.
    ''' </summary>
    Public Overridable Function PrintPreviewControl() As Boolean

        Dim bSuccess As Boolean = False

        Try
            If Me.ReportManager IsNot Nothing _
               AndAlso Me.ReportManager.CanPrintPreview() Then

                If Me.uPrw Is Nothing Then
                    'When OnPreparingDataForReport, the ReportParameter is already
                    'setted to appropriate value.

                    If Me.ReportManager.OnPreparingDataForReport(Me.DefaultReport) Then

                        Me.ReportManager.ReportName = Me.DefaultReport
                        ' The manager must return a ucPreview here; any other type fails the cast,
                        ' which is caught, logged and reported as False.
                        Me.uPrw = DirectCast(Me.ReportManager.PrintPreviewControl(Me.P4), ucPreview)
                        bSuccess = Me.uPrw IsNot Nothing
                    End If

                Else
                    If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.ReportName) Then
                        Me.uPrw.RefreshReport()
                        bSuccess = True
                    End If
                End If

            End If

        Catch ex As Exception
            bSuccess = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If Not bSuccess Then Me.tabMain.SelectedTab = Me.P1
        End Try

        Return bSuccess

    End Function

#Region " WinProperty "

    ''' <summary>
    ''' Set by the Context getter when it creates its own context; the Parameters setter reads it to
    ''' decide whether an incoming context may replace the current one.
    ''' </summary>
    Protected Overridable Property MustDisposeContext() As Boolean
        Get
            Return boMustDisposeContext
        End Get
        Set(value As Boolean)
            boMustDisposeContext = value
        End Set
    End Property
#End Region

#Region " Methods "

    ''' <summary>
    ''' Runs only outside design mode and keeps layout suspended throughout, resuming it in Finally
    ''' even after an error. It sets the header to 48 pixels with a 46-pixel caption in a 20-point
    ''' font and copies the caption into the window title. It also captures the connection key and
    ''' creates bsSource before any Doc is bound. Commands are wired last, so in design mode no
    ''' button is hooked.
    ''' </summary>
    Protected Overridable Sub proInitControls()
        Me.SuspendLayout()
        Try
            If Not BaseApp.DesignMode Then

                Me.uHeaderPage.Size = New Size(Me.uHeaderPage.Width, 48)
                Me.uHeaderPage.CaptionHeight = 46
                Me.uHeaderPage.CaptionFont = New Font(Me.uHeaderPage.Font.FontFamily, 20, Me.uHeaderPage.Font.Style)
                Me.uHeaderPage.BorderStyle = BorderStyles.SingleLine
                Me.uHeaderPage.CaptionText = BaseApp.GetString("Ricerca materia")
                Me.Text = Me.uHeaderPage.CaptionText
                Me.sConnectionKey = BaseApp.Current.ConnectionKey

                If BaseApp.Current.ThemeMan IsNot Nothing Then
                    Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(ApplicationUIElement.MainWindow)
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If

                Me.hlpProv.HelpNamespace = BaseApp.HelpFile
                Me.bsSource = New System.Windows.Forms.BindingSource

                Me.uInfo.NullSelectionText = BaseApp.GetString("Seleziona una materia ONU dall'elenco per visualizzarne i dettagli.")
                BaseApp.FixDefaultFont(Me.Controls)
                InitializeCommands()
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the cached row for a positive ID, or else loads the ONU and Safety rows for that ID,
    ''' appending to what is already loaded because ClearBeforeFill is off. Any ID of zero or less,
    ''' such as the Integer.MinValue used by tabMain_Selecting, gives Nothing. Errors are logged and
    ''' also give Nothing.
    ''' </summary>
    Protected Overridable Function proGetOnuRow(ByVal iIDONU As Integer) As adrdataDataSet.ONURow

        Dim cOnuRow As adrdataDataSet.ONURow = Nothing

        Try
            ' Carica le informazioni di dettaglio.
            If iIDONU > 0 Then
                cOnuRow = Me.DataSource.ONU.FindByID(iIDONU)

                If cOnuRow Is Nothing Then
                    Using cAdapter As New ONUTableAdapter
                        cAdapter.ClearBeforeFill = False
                        cAdapter.FillByID(Me.DataSource.ONU, iIDONU)
                    End Using
                    Using cAdapter As New SafetyTableAdapter
                        cAdapter.ClearBeforeFill = False
                        cAdapter.FillByID(Me.DataSource.Safety, iIDONU)
                    End Using
                    cOnuRow = Me.DataSource.ONU.FindByID(iIDONU)

                    ' Only for a row loaded just now and only under "en" localisation: Description
                    ' replaces ONUDS, so cached rows are not converted twice.
                    If Not String.IsNullOrEmpty(BaseApp.Localisation) _
                       AndAlso BaseApp.Localisation.ToLowerInvariant = "en" _
                       AndAlso cOnuRow IsNot Nothing _
                       AndAlso Not cOnuRow.IsDescriptionNull Then

                        ' AcceptChanges is called on the whole dataset, so the replaced text is
                        ' not left as a pending row change; any other pending change in the
                        ' dataset is committed as well.
                        cOnuRow.ONUDS = cOnuRow.Description
                        Me.DataSource.AcceptChanges()
                    End If

                End If
            End If

        Catch ex As Exception
            cOnuRow = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return cOnuRow

    End Function

    ''' <summary>
    ''' Detaches the report preparation handler attached in Init, so the manager holds no reference
    ''' back to this closed form.
    ''' </summary>
    Private Sub frmONUSearch_Closed(sender As Object, e As EventArgs) Handles Me.Closed

        If Me.ReportManager IsNot Nothing Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If

    End Sub

    ''' <summary>
    ''' Acts only for this form's own manager and only while an ONU row is selected. It supplies the
    ''' dataset and a selection formula; for example, ID 42 gives " {ONU.ID} = 42 ". Report classes
    ''' ending in ".en" also get the "LocalReportONU" table as local data source and the "en"
    ''' localisation parameter; any other report has its localisation parameter cleared.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)

        If sender Is Me.ReportManager AndAlso Me.SelectedONU IsNot Nothing Then
            Me.ReportManager.DataSetSource = Me.DataSource
            Me.ReportManager.RecordSelectionFormula = String.Format(" {0} = {1} ", "{ONU.ID}", Me.SelectedONU.ID)

            If e.ReportClassName.EndsWith(".en") Then

                Me.ReportManager.ReportParameter(enDefaultReportParameters.LocalReportDataSource.ToString.ToLowerInvariant) = _
                    BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("LocalReportONU")

                Me.ReportManager.ReportParameter(enDefaultReportParameters.Localisation.ToString.ToLowerInvariant) = "en"

            Else
                Me.ReportManager.ReportParameter(enDefaultReportParameters.Localisation.ToString.ToLowerInvariant) = Nothing

            End If
        End If

    End Sub
    ''' <summary>
    ''' Clearing the grid selection disables saving and makes uInfo render with no row.
    ''' </summary>
    Private Sub grdONU_eSelectionNone(sender As Object, e As EventArgs) Handles grdONU.eSelectionNone

        Me.buNewDocMateria.Enabled = False
        Me.SelectedONU = Nothing
        Me.uInfo.SelectedONU = Me.SelectedONU
        Me.uInfo.Generate()

    End Sub

    ''' <summary>
    ''' Saving is allowed only when the row is found and its Divieto is 1, with a null Divieto
    ''' counted as 1. Example: Divieto 0 disables the button, null or 1 enables it, and a CurrentID
    ''' of zero or less always disables it.
    ''' </summary>
    Private Sub grdONU_eCurrentIDChanged(sender As Object, e As Framework.EventArgs(Of Integer)) Handles grdONU.eCurrentIDChanged

        Dim boEnabled As Boolean = True

        If Me.grdONU.CurrentID > 0 Then
            Me.SelectedONU = Me.proGetOnuRow(Me.grdONU.CurrentID)
            boEnabled = Me.SelectedONU IsNot Nothing AndAlso (If(Me.SelectedONU.IsDivietoNull, 1L, Me.SelectedONU.Divieto) = 1L)

        Else
            Me.SelectedONU = Nothing
            boEnabled = False
        End If

        Me.buNewDocMateria.Enabled = boEnabled
        Me.uInfo.SelectedONU = Me.SelectedONU
        Me.uInfo.Generate()

        ' Signals the application with this fixed key after every current-ID change, whether or
        ' not a row was found.
        BaseApp(Of ADRApp).Current.Indicate("HTML_frmCercaONU_grdONU_eAggiornaRiepilogo")

    End Sub

    ''' <summary>
    ''' Only GUIDP_AZIENDA is checked: it counts as missing when the value is Nothing or Guid.Empty.
    ''' OrElse stops a Nothing value before the Guid conversion, and whatever EventMan returns
    ''' becomes the field's error message.
    ''' </summary>
    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Data.FieldValueCancelEventArgs)

        Select Case e.Field.ToUpperInvariant

            Case "GUIDP_AZIENDA"

                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty), "DOCSCHEDA.DOC", e.Field, enFieldErrorType.NullValue)

        End Select

    End Sub

    ''' <summary>
    ''' A Nothing sender stands for a summary message, sent to proERRValidation. Otherwise the
    ''' message goes to that control as a warning tooltip and an error icon on its left, and an
    ''' empty message clears both.
    ''' </summary>
    Private Sub binder_eValidationCompleted(sender As Object, ByVal e As Jallavik.Framework.EventArgs(Of String))

        If sender Is Nothing Then

            Me.proERRValidation(e.Value)
        Else

            If Not String.IsNullOrEmpty(e.Value) Then
                Me.tipError.IsBalloon = False
                Me.tipError.ToolTipIcon = ToolTipIcon.Warning
                Me.tipError.ToolTipTitle = BaseApp.GetString("Valore errato")
                Me.tipError.ShowAlways = True
                Me.tipError.SetToolTip(DirectCast(sender, Control), e.Value)
                Me.errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
                Me.errProv.SetIconAlignment(DirectCast(sender, Control), ErrorIconAlignment.MiddleLeft)
                Me.errProv.SetError(DirectCast(sender, Control), e.Value)
            Else
                Me.tipError.SetToolTip(DirectCast(sender, Control), String.Empty)
                Me.errProv.SetError(DirectCast(sender, Control), String.Empty)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs only when tab P4 is being entered. The grid's SelectedItems must be a List(Of Integer),
    ''' or the cast throws. With no selection, Integer.MinValue makes proGetOnuRow return Nothing,
    ''' so event 13050 is generated and shown and the tab change is cancelled.
    ''' </summary>
    Private Sub tabMain_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabMain.Selecting

        If e.Action = TabControlAction.Selecting _
           AndAlso e.TabPage Is Me.P4 Then

            ' Prepara il parametro da passare al report.
            Dim lSelectedONU As List(Of Integer) = DirectCast(Me.grdONU.SelectedItems, List(Of Integer))

            Dim iSelectedONU As Integer = If(lSelectedONU IsNot Nothing AndAlso lSelectedONU.Count > 0, lSelectedONU(0), Integer.MinValue)
            Me.SelectedONU = Me.proGetOnuRow(iSelectedONU)

            If Me.SelectedONU IsNot Nothing Then

                ' L'anteprima è già generata.
                Me.PrintPreviewControl()
            Else

                If BaseApp.Current.EventMan.Generate(13050) Then BaseApp.Current.EventMan.Display()
                e.Cancel = True
            End If

        End If

    End Sub

#End Region

#Region " ContextMenu "

    ''' <summary>
    ''' Returns False when no handler is attached; otherwise the result is the inverse of the Cancel
    ''' value the handlers leave behind.
    ''' </summary>
    Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand

        Dim bSuccess As Boolean = False
        If Me.Events("ExecuteUICommand") IsNot Nothing Then

            Dim cValueArgs As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, cValueArgs)

            bSuccess = Not cValueArgs.Cancel
        End If

        Return bSuccess

    End Function

    ''' <summary>
    ''' Like the other custom events in this form, the delegate is stored in the component's Events
    ''' list under a string key, and adders and removers are combined into or removed from that
    ''' single entry.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim cHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim cHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim cHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " Interfaces "

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Public Overridable Function ActivateWithParameters(ByVal args As Framework.UI.FormManager.Events.OpenProFormEventArgs) As Boolean Implements Framework.UI.FormManager.Interfaces.IFormManagerSupport(Of Framework.UI.FormManager.Events.OpenProFormEventArgs).ActivateWithParameters
        Return False
    End Function

#Region " CRUD Operations "

#Region " Events "

    ''' <summary>
    ''' Creates the binder once, after NewItem or Sync succeeds, and only when bsSource exists.
    ''' UpdateItem relies on it through Binder.ValidateField, so UpdateItem needs a prior successful
    ''' NewItem or Sync.
    ''' </summary>
    Protected Overridable Sub proBindControls()
        If Me.Binder Is Nothing AndAlso Me.Source IsNot Nothing Then
            Me.Binder = New Framework.UI.Data.clVerySimpleBinder(Me, Me.Source)

            AddHandler Me.Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue
            AddHandler Me.Binder.eValidationCompleted, AddressOf Me.binder_eValidationCompleted
            AddHandler Me.Binder.eIsModiChanged, AddressOf Me.frmONUSearch_eIsModiChanged
        End If
    End Sub

    Private Sub frmONUSearch_eIsModiChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#Region " OnSyncExternal "

    ''' <summary>
    ''' True when nobody listens. Otherwise the handlers share one argument object, so the Cancel
    ''' value left after the last handler decides the result, which becomes isInit in Init.
    ''' </summary>
    Protected Overridable Function OnSyncExternal() As Boolean Implements IDataCRUDEvents.OnSyncExternal

        If Me.Events("eSyncExternal") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs

            RaiseEvent eSyncExternal(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If
    End Function

    Public Custom Event eSyncExternal As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eSyncExternal
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eSyncExternal", value)
            Else
                Me.Events("eSyncExternal") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eSyncExternal", value)
            Else
                Me.Events("eSyncExternal") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnBeforeNewItem "

    ''' <summary>
    ''' Checked first in NewItem; a True Cancel here stops OnNewItem from running.
    ''' </summary>
    Protected Overridable Function OnBeforeNewItem() As Boolean Implements IDataCRUDEvents.OnBeforeNewItem

        If Me.Events("eBeforeNewItem") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs

            RaiseEvent eBeforeNewItem(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

    Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeNewItem
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnBeforeSync "

    ''' <summary>
    ''' Checked first in Sync; a True Cancel here stops OnSync from running.
    ''' </summary>
    Protected Overridable Function OnBeforeSync() As Boolean Implements IDataCRUDEvents.OnBeforeSync

        If Me.Events("eBeforeSync") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs

            RaiseEvent eBeforeSync(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

    Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeSync
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnBeforeUpdate "

    ''' <summary>
    ''' On the new-item path the only shown handler is frmONUSearch_eBeforeUpdate, which cancels
    ''' when no DocScheda can be built.
    ''' </summary>
    Protected Overridable Function OnBeforeUpdate() As Boolean Implements IDataCRUDEvents.OnBeforeUpdate

        If Me.Events("eBeforeUpdate") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs

            RaiseEvent eBeforeUpdate(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

    Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeUpdate
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim cHandler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnIsModiChanged "

    ''' <summary>
    ''' Raised from UpdateItem's Finally block whether or not the save succeeded.
    ''' </summary>
    Protected Overridable Sub OnIsModiChanged() Implements IDataCRUDEvents.OnIsModiChanged

        If Me.Events("eIsModiChanged") IsNot Nothing Then
            RaiseEvent eIsModiChanged(Me, EventArgs.Empty)
        End If

    End Sub

    Public Custom Event eIsModiChanged As EventHandler(Of EventArgs) Implements IDataCRUDEvents.eIsModiChanged
        AddHandler(value As EventHandler(Of EventArgs))
            Dim cHandler As EventHandler(Of EventArgs) = DirectCast(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eIsModiChanged", value)
            Else
                Me.Events("eIsModiChanged") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of EventArgs))
            Dim cHandler As EventHandler(Of EventArgs) = DirectCast(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eIsModiChanged", value)
            Else
                Me.Events("eIsModiChanged") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
            Dim cHandler As EventHandler(Of EventArgs) = DirectCast(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnAfterNewItem "

    ''' <summary>
    ''' Its result becomes isSync in NewItem; a True Cancel here makes NewItem fail and report an
    ''' error.
    ''' </summary>
    Protected Overridable Function OnAfterNewItem(ByVal item As Doc) As Boolean Implements IDataCRUDEvents(Of Doc).OnAfterNewItem

        If Me.Events("eAfterNewItem") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs(Of Doc)(item)

            RaiseEvent eAfterNewItem(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

    Public Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of Doc)) Implements IDataCRUDEvents(Of Doc).eAfterNewItem
        AddHandler(value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eAfterNewItem", value)
            Else
                Me.Events("eAfterNewItem") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eAfterNewItem", value)
            Else
                Me.Events("eAfterNewItem") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs(Of Doc))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnAfterSync "

    ''' <summary>
    ''' Its result becomes isSync in Sync, so a True Cancel here makes the Sync fail.
    ''' </summary>
    Protected Overridable Function OnAfterSync(ByVal item As Doc) As Boolean Implements IDataCRUDEvents(Of Doc).OnAfterSync

        If Me.Events("eAfterSync") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs(Of Doc)(item)

            RaiseEvent eAfterSync(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

    Public Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of Doc)) Implements IDataCRUDEvents(Of Doc).eAfterSync
        AddHandler(value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eAfterSync", value)
            Else
                Me.Events("eAfterSync") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eAfterSync", value)
            Else
                Me.Events("eAfterSync") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs(Of Doc))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " OnAfterUpdate "

    ''' <summary>
    ''' A True Cancel here sets isModi back to True after a successful save, so UpdateItem returns
    ''' False even though the data was written.
    ''' </summary>
    Protected Overridable Function OnAfterUpdate(ByVal item As Doc) As Boolean Implements IDataCRUDEvents(Of Doc).OnAfterUpdate

        If Me.Events("eAfterUpdate") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs(Of Doc)(item)

            RaiseEvent eAfterUpdate(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

    Public Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of Doc)) Implements IDataCRUDEvents(Of Doc).eAfterUpdate
        AddHandler(value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eAfterUpdate", value)
            Else
                Me.Events("eAfterUpdate") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eAfterUpdate", value)
            Else
                Me.Events("eAfterUpdate") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs(Of Doc))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of Doc)) = DirectCast(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of Doc)))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#End Region

#Region " Core "

    ''' <summary>
    ''' Creates the Doc with a new GUID and adds it to the context as a pending insert. If
    ''' Parameters holds a "Parent" value it becomes GUIDP_Azienda. Tipo is fixed to "ONU" and the
    ''' date to now. Parameters must not be Nothing, since its dictionary is read directly.
    ''' </summary>
    Protected Overridable Function OnNewItem() As Boolean Implements IDataCRUDEvents.OnNewItem

        Dim GUIDPAzienda As Guid = Guid.Empty

        Me.Current = New Doc
        Me.Current.GUID = Guid.NewGuid

        If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.Parent.ToString, GUIDPAzienda) Then
            Me.Current.GUIDP_Azienda = GUIDPAzienda
        End If

        Me.Current.Tipo = "ONU"
        Me.Current.dtDoc = Now
        ' CI is computed after the other fields are set, because GetDefaultCI receives the Doc
        ' itself.
        Me.Current.CI = Me.Context.GetDefaultCI(Me.Current)
        Me.Context.Doc.Add(Me.Current)

        Return True

    End Function

    ''' <summary>
    ''' Parameters must be an OpenDocFormEventArgs; its ObjectGUID is the key handed to the
    ''' context's Find. The call succeeds only when a Doc is found.
    ''' </summary>
    Protected Overridable Function OnSync() As Boolean Implements IDataCRUDEvents.OnSync

        Dim bSuccess As Boolean = False

        Me.Current = Me.Context.Doc.Find(New Object() {CType(Me.Parameters, OpenDocFormEventArgs).ObjectGUID})

        If Me.Current IsNot Nothing Then
            bSuccess = True
        End If

        Return bSuccess

    End Function

    ''' <summary>
    ''' SaveChanges writes every pending change in the shared context at once, including the new Doc
    ''' and the DocScheda added in eBeforeUpdate.
    ''' </summary>
    Protected Overridable Function OnUpdate() As Boolean Implements IDataCRUDEvents.OnUpdate

        Dim bSuccess As Boolean = False
        If Current IsNot Nothing Then
            Me.Context.SaveChanges()
            bSuccess = True
        End If

        Return bSuccess

    End Function

#End Region

#End Region

#Region " Methods "

#Region " Properties "

    Public Overridable Property isInit As Boolean Implements IDataCRUDOperations.isInit
        Get
            Return Me.boIsInit
        End Get
        Protected Set(value As Boolean)
            Me.boIsInit = value
        End Set
    End Property

    ''' <summary>
    ''' Example: no Parameters, or an ObjectGUID of Guid.Empty, counts as new. Any non-empty GUID
    ''' counts as existing, and Parameters must then be an OpenDocFormEventArgs for the cast to
    ''' succeed.
    ''' </summary>
    Public Overridable ReadOnly Property isNew As Boolean Implements IDataCRUDOperations.isNew
        Get
            Dim boIsNew As Boolean = True
            If Not Me.Parameters Is Nothing Then
                boIsNew = (CType(Me.Parameters, OpenDocFormEventArgs).ObjectGUID = Guid.Empty)
            End If
            Return boIsNew
        End Get
    End Property

    Public Overridable Property isSync As Boolean Implements IDataCRUDOperations.isSync
        Get
            Return Me.boIsSync
        End Get
        Protected Set(value As Boolean)
            Me.boIsSync = value
        End Set
    End Property

    ''' <summary>
    ''' The stored flag is combined with the context's change tracker. After OnNewItem adds a Doc,
    ''' HasChanges alone makes this True, which is what lets UpdateItem save a new Doc.
    ''' </summary>
    Public Overridable Property isModi As Boolean Implements IDataCRUDOperations.isModi
        Get
            Dim boIsModi As Boolean = Me.boIsModi
            If Not boIsModi Then boIsModi = Me.Context.ChangeTracker.HasChanges
            Return boIsModi
        End Get
        Protected Set(value As Boolean)
            Me.boIsModi = value
        End Set
    End Property

    Public Overridable Property isDel As Boolean Implements IDataCRUDOperations.isDel
        Get
            Return Me.boIsDel
        End Get
        Protected Set(value As Boolean)
            Me.boIsDel = value
        End Set
    End Property

#End Region

#Region " Init "

    ''' <summary>
    ''' Runs its body only until it succeeds. It builds a report manager named "ONU" with the
    ''' lowercased localisation, or "it" when none is set, and hooks the preparation handler. isInit
    ''' then takes the result of eSyncExternal, so a cancelled external sync leaves the form
    ''' uninitialised and Init can be called again.
    ''' </summary>
    Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
        If Not Me.isInit Then
            AddHandler Me.eIsModiChanged, AddressOf frmONUSearch_eIsModiChanged

            ' Inizializza e carica i dati per il report anteprima.
            If Me.ReportManager Is Nothing Then
                Me.ReportManager = New clReportMan("ONU", If(Not String.IsNullOrEmpty(BaseApp.Localisation), BaseApp.Localisation.ToLowerInvariant, "it"))
                AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport

            End If

            Me.isInit = Me.OnSyncExternal
        End If

        Return Me.isInit
    End Function

#End Region

#Region " New "

    ''' <summary>
    ''' When Current already exists, for example one supplied through Parameters, creation is
    ''' skipped and only eAfterNewItem runs. Otherwise AndAlso stops at the first failing step:
    ''' isInit, eBeforeNewItem, then OnNewItem. Failure reports event 222 with no exception or 229
    ''' with one; success creates the binder.
    ''' </summary>
    Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem

        Dim cEx As Exception = Nothing

        Try
            If Me.Current Is Nothing Then
                If Me.isInit AndAlso Me.OnBeforeNewItem AndAlso Me.OnNewItem Then
                    Me.isSync = Me.OnAfterNewItem(Me.Current)
                End If
            Else
                Me.isSync = Me.OnAfterNewItem(Me.Current)
            End If

        Catch ex As Exception
            Me.isSync = False
            cEx = ex
        Finally
            If Not Me.isSync Then
                Me.proErrNewItem(cEx)
            Else
                Me.proBindControls()
            End If
        End Try

        Return Me.isSync
    End Function

#End Region

#Region " Sync "

    ''' <summary>
    ''' Same shape as NewItem: an existing Current only raises eAfterSync, otherwise isInit,
    ''' eBeforeSync and OnSync must all pass. Failure reports event 212 with no exception or 219
    ''' with one; success creates the binder.
    ''' </summary>
    Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync

        Dim cEx As Exception = Nothing

        Try
            If Me.Current Is Nothing Then
                If Me.isInit AndAlso Me.OnBeforeSync AndAlso Me.OnSync Then
                    Me.isSync = Me.OnAfterSync(Me.Current)
                End If
            Else
                Me.isSync = Me.OnAfterSync(Me.Current)
            End If

        Catch ex As Exception
            Me.isSync = False
            cEx = ex
        Finally
            If Not Me.isSync Then
                Me.proErrSync(cEx)
            Else
                Me.proBindControls()
            End If
        End Try

        Return Me.isSync
    End Function

#End Region

#Region " Update "

    ''' <summary>
    ''' Saves only when initialised, modified and free of binder validation errors. A cancelled
    ''' eBeforeUpdate leaves isModi True and reports event 202. EndEdit pushes pending control edits
    ''' into Current before SaveChanges. Example: nothing modified returns True without saving,
    ''' while a validation message returns False.
    ''' </summary>
    Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem

        If Me.isInit AndAlso Me.isModi AndAlso String.IsNullOrEmpty(Me.Binder.ValidateField) Then
            Dim cEx As Exception = Nothing

            Try
                If Me.OnBeforeUpdate Then
                    Me.Source.EndEdit()
                    Me.isModi = Not Me.OnUpdate
                End If

            Catch ex As Exception
                cEx = ex
            Finally
                Me.OnIsModiChanged()

                If Me.isModi Then
                    Me.proErrUpdateItem(cEx)
                Else
                    Me.isModi = Not Me.OnAfterUpdate(Me.Current)
                End If
            End Try
        End If

        Return Not Me.isModi
    End Function

#End Region

#Region " Del "

#End Region

#Region " RollBack "

    ''' <summary>
    ''' Cancels the binding edit, then resets every tracked entity that is not Unchanged: added ones
    ''' are detached, deleted ones restored, and modified ones get their original values back. The
    ''' entries are copied with ToList first because changing State alters the tracker being
    ''' enumerated. eRollBackingEntity can spare single entities from the reset, and exceptions are
    ''' only logged.
    ''' </summary>
    Public Overridable Function RollBack() As Boolean

        Dim bSuccess As Boolean = True

        Try
            Me.Source.CancelEdit()

            For Each cEntity As DbEntityEntry In Me.Context.ChangeTracker.Entries().Where(Function(x) x.State <> EntityState.Unchanged).ToList
                If Me.OnRollBackingEntity(cEntity) Then
                    Select Case cEntity.State
                        Case EntityState.Added
                            cEntity.State = EntityState.Detached

                        Case EntityState.Deleted
                            cEntity.State = EntityState.Unchanged

                        Case EntityState.Modified
                            cEntity.CurrentValues.SetValues(cEntity.OriginalValues)
                            cEntity.State = EntityState.Unchanged

                    End Select
                End If
            Next
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bSuccess

    End Function

#End Region

#Region " Err "

    ''' <summary>
    ''' Generates event 200 with the window title only while something is modified; otherwise
    ''' returns False without generating anything.
    ''' </summary>
    Protected Overridable Function proErrUnsaved() As Boolean
        If Me.isModi Then
            Return BaseApp.Current.EventMan.Generate(200, Me.Text)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Generates event 201 with the window title and the message only for a non-empty message.
    ''' </summary>
    Protected Overridable Function proERRValidation(ByVal sErrorMessage As String) As Boolean
        If Not String.IsNullOrEmpty(sErrorMessage) Then
            Return BaseApp.Current.EventMan.Generate(201, Me.Text, sErrorMessage)
        Else
            Return False
        End If
    End Function

    Protected Overridable Function proErrNewItem() As Boolean
        Return Me.proErrNewItem(Nothing)
    End Function
    ''' <summary>
    ''' Event 222 when there is no exception, 229 with the exception; both carry Parameters.Object,
    ''' so Parameters must be set.
    ''' </summary>
    Protected Overridable Function proErrNewItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(222, Me.Parameters.Object)
        Else
            Return BaseApp.Current.EventMan.Generate(229, ex, Me.Parameters.Object)
        End If
    End Function

    Protected Overridable Function proErrSync() As Boolean
        Return Me.proErrSync(Nothing)
    End Function
    ''' <summary>
    ''' Event 212 when there is no exception, 219 with the exception, both carrying
    ''' Parameters.Object.
    ''' </summary>
    Protected Overridable Function proErrSync(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(212, Me.Parameters.Object)
        Else
            Return BaseApp.Current.EventMan.Generate(219, ex, Me.Parameters.Object)
        End If
    End Function

    Protected Overridable Function proErrUpdateItem() As Boolean
        Return Me.proErrUpdateItem(Nothing)
    End Function
    ''' <summary>
    ''' Event 202 with no exception, 210 for either the DataSet or the Entity Framework concurrency
    ''' exception, and 209 for any other exception.
    ''' </summary>
    Protected Overridable Function proErrUpdateItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(202, Me.Parameters.Object)
        ElseIf TypeOf ex Is DBConcurrencyException OrElse TypeOf ex Is DbUpdateConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(210, ex, Me.Parameters.Object)
        Else
            Return BaseApp.Current.EventMan.Generate(209, ex, Me.Parameters.Object)
        End If

    End Function
#End Region

#End Region

#Region " Privates "

    ''' <summary>
    ''' Writes the fields directly instead of using the property setters, because it runs before
    ''' InitializeComponent, when no control or context exists yet.
    ''' </summary>
    Protected Sub InitializeCRUDOperations()
        Me.boIsInit = False
        Me.boIsSync = False
        Me.boIsModi = False
        Me.boIsDel = False
    End Sub
#End Region

#Region " IDataCRUDEvents "

    ''' <summary>
    ''' Raised by RollBack once per changed entity; a handler that sets Cancel leaves that entity
    ''' untouched.
    ''' </summary>
    Public Custom Event eRollBackingEntity As EventHandler(Of CancelEventArgs(Of DbEntityEntry))
        AddHandler(value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = DirectCast(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            If cHandler Is Nothing Then
                Me.Events.AddHandler("eRollBackingEntity", value)
            Else
                Me.Events("eRollBackingEntity") = [Delegate].Combine(cHandler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = DirectCast(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            If cHandler Is Nothing Then
                Me.Events.RemoveHandler("eRollBackingEntity", value)
            Else
                Me.Events("eRollBackingEntity") = [Delegate].Remove(cHandler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs(Of DbEntityEntry))
            Dim cHandler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = DirectCast(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            If cHandler IsNot Nothing Then
                cHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' True when nobody listens, so by default every changed entity is rolled back.
    ''' </summary>
    Protected Overridable Function OnRollBackingEntity(ByVal item As DbEntityEntry) As Boolean

        If Me.Events("eRollBackingEntity") IsNot Nothing Then
            Dim cArgs As New CancelEventArgs(Of DbEntityEntry)(item)

            RaiseEvent eRollBackingEntity(Me, cArgs)

            Return Not cArgs.Cancel
        Else
            Return True
        End If

    End Function

#End Region

#Region " IDataCRUDProperties "

    ''' <summary>
    ''' Normally the application's key captured in proInitControls; Parameters may replace it before
    ''' the context is first created.
    ''' </summary>
    Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of Doc, adrman).ConnectionKey
        Get
            Return Me.sConnectionKey
        End Get
        Protected Set(value As String)
            Me.sConnectionKey = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read through the connection manager's DbContextFactory for ConnectionKey
    ''' and cast to adrman. Reading it therefore needs a valid ConnectionKey, and the read also sets
    ''' MustDisposeContext.
    ''' </summary>
    Public Overridable Property Context As adrman Implements IDataCRUDProperties(Of Doc, adrman).Context
        Get
            If Me.cContext Is Nothing Then
                Me.cContext = DirectCast(BaseApp.Current.ConnectionMan(Me.ConnectionKey).DbContextFactory.Create(), adrman)
                Me.MustDisposeContext = True
            End If
            Return Me.cContext
        End Get
        Protected Set(value As adrman)
            Me.cContext = value
        End Set
    End Property

#End Region

    Public Overridable ReadOnly Property Source As System.Windows.Forms.BindingSource Implements IVerySimpleBinderSource.Source
        Get
            Return Me.bsSource
        End Get
    End Property

    ''' <summary>
    ''' When the arguments also expose IDataCRUDProperties, the form adopts their connection key,
    ''' their context (only if it is non-null and the form has not made its own) and their current
    ''' Doc. The plain And evaluates both sides of that context test.
    ''' </summary>
    Public Overridable Property Parameters As Framework.UI.FormManager.Events.OpenProFormEventArgs Implements IFormManagerSupport(Of OpenProFormEventArgs).Parameters
        Get
            Return Me.cParameters
        End Get
        Protected Friend Set(value As Framework.UI.FormManager.Events.OpenProFormEventArgs)
            Me.cParameters = value
            If TypeOf value Is IDataCRUDProperties(Of Doc, adrman) Then
                Dim cProperties As IDataCRUDProperties(Of Doc, adrman) = DirectCast(value, IDataCRUDProperties(Of Doc, adrman))
                Me.ConnectionKey = cProperties.ConnectionKey
                If Not cProperties.Context Is Nothing And Not Me.MustDisposeContext Then
                    Me.Context = cProperties.Context
                End If
                If cProperties.Current IsNot Nothing Then
                    Me.Current = cProperties.Current
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Also rebinds bsSource, so assigning Current before proInitControls has created bsSource
    ''' would throw.
    ''' </summary>
    Public Overridable Property Current As Doc Implements IDataCRUDProperties(Of Doc, adrman).Current
        Get
            Return Me.cCurrent
        End Get
        Protected Set(value As Doc)
            Me.cCurrent = value
            Me.Source.DataSource = value
        End Set
    End Property

#Region " IAppWinStyle "

    ''' <summary>
    ''' Only the header control is returned, so the theme treats it as the whole title area.
    ''' </summary>
    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.uHeaderPage}
        End Get
    End Property

#End Region

#End Region

End Class
End Namespace
