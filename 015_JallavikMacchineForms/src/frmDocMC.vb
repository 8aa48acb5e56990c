' Drives an editing window for one CE marking plate document of a machine, held in a typed dataset
' that the form loads and saves through its base class. The constructor adds a reset toolbar
' button, a date cue text and a grid at runtime. Init then creates the dataset, report manager and
' header binding source, and proBindControls wires the controls. Each sync also fetches
' FascicoloTecnico, docFTMCDato, Norma and ReportHeaderViewer. After a sync, SelectedDocument
' caches the document's CI, localisation and revision. After a save, those cached values are
' compared again to decide on a reload. Plate rows in docFTMCDato are added, edited and deleted
' through the grid, the buttons and the ISupportsEdit members.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports System.ComponentModel

<Jallavik.Framework.App.CALVIVANWindow("docFTMC.doc", False)>
Partial Public Class frmDocMC
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

    ''' <summary>
    ''' Created in InitializeMoreComponent and placed second on barMain. Load swaps its image when
    ''' the header row has flLinea set, and a click re-reads the header data through
    ''' priImpostaMacchina.
    ''' </summary>
    Private tbrReset As ToolStripButton = Nothing

    ''' <summary>
    ''' Created in Init, so proBindControls must run after Init. eBeforeUpdate calls EndEdit on it
    ''' so that pending text box edits reach the FascicoloTecnico row before the save.
    ''' </summary>
    Private bsFascicoloTecnico As BindingSource = Nothing

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach when InitializeMoreComponent assigns
    ''' it. It stays Nothing in design mode, which CanShowProperties checks before reading the
    ''' selection.
    ''' </summary>
    Private WithEvents grdDati As Framework.UI.List.ucDataListView

    ''' <summary>
    ''' Only created when the native cue banner cannot be set on comDtDoc; it then paints the same
    ''' hint text as a fallback.
    ''' </summary>
    Private cusdtDoc As ucCustomPaintTextBox = Nothing

    ''' <summary>
    ''' Prepares the dataset, report manager, localisation combo and document binding source, then
    ''' returns whatever the base Init returns. The report language is "it" when
    ''' BaseApp.Localisation is null or empty; otherwise it is lower-cased, so "EN" becomes "en".
    ''' </summary>
    Public Overrides Function Init() As Boolean
        ConsumerDataSource = New cemfuDataSet
        ReportManager = New clReportMan(DataMemberTable, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        ' This subscription is paired with the RemoveHandler in FormClosed, so the report manager
        ' does not keep calling back into a closed form.
        AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        ' Passes the value read through the overridden AutorizzazioneUtente getter below.
        ReportManager.InitAutorizzazioni(11534, 11535, AutorizzazioneUtente)

        ' All four settings are applied before the combo's own Init, so that its initialisation
        ' runs with the filter, sort order and compatibility already in place.
        comFascicoloTecnicoLocalizzazione.Filter = " flEnabled = True "
        comFascicoloTecnicoLocalizzazione.Sort = " OrderEU ASC "
        comFascicoloTecnicoLocalizzazione.Compatibility = "MC"
        comFascicoloTecnicoLocalizzazione.ShowDSExtendedValue = True
        comFascicoloTecnicoLocalizzazione.Init()

        ' Points at the same dataset instance as ConsumerDataSource, so rows filled by a sync show
        ' up directly in the controls bound through it.
        bsFascicoloTecnico = New BindingSource
        bsFascicoloTecnico.DataSource = ConsumerDataSource
        bsFascicoloTecnico.DataMember = "FascicoloTecnico"
        Return MyBase.Init
    End Function

    ''' <summary>
    ''' Adds the local bindings only when the base binding succeeded. It returns IsBound in both
    ''' cases, so a base failure skips every binding below.
    ''' </summary>
    Protected Overrides Function proBindControls() As Boolean
        If MyBase.proBindControls Then
            ' This is the table that Delete, ShowProperties and ShowPropertiesNewItem change,
            ' keyed by the GUID column the grid exposes as SelectedGUID.
            grdDati.SetDataSource(ConsumerDataSource, "docFTMCDato")

            ' Editable document fields go through proBindingControl on bsFascicoloTecnico, unlike
            ' the header fields further down, which are bound directly.
            proBindingControl(txtFascicoloTecnicoCI, "CI", bsFascicoloTecnico)
            proBindingControl(txtFascicoloTecnicoRevisione, "Revisione", bsFascicoloTecnico)

            proBindingControl(comFascicoloTecnicoLocalizzazione, "Localizzazione", bsFascicoloTecnico)

            proBindingControl(txtFascicoloTecnicoDS, "DS", bsFascicoloTecnico)

            ' The header source is filled by sync and by priImpostaMacchina, but it is not in the
            ' eUpdate child table list.
            bsHeader.DataMember = "ReportHeaderViewer"
            bsHeader.DataSource = ConsumerDataSource

            ' Every header binding uses DataSourceUpdateMode.Never, so these boxes only display
            ' values and never write back. A null field shows as an empty string.
            txtCI.DataBindings.Add("Text", bsHeader, "MacchinaCI", True, DataSourceUpdateMode.Never, String.Empty)
            txtTipo.DataBindings.Add("Text", bsHeader, "MacchinaTipo", True, DataSourceUpdateMode.Never, String.Empty)
            ' The format string prints a two-digit day and month followed by a four-digit year.
            txtdtRevisione.DataBindings.Add("Text", bsHeader, "dtRevisione", True, DataSourceUpdateMode.Never, String.Empty, "dd/MM/yyyy")
            txtRevisione.DataBindings.Add("Text", bsHeader, "MacchinaRevisione", True, DataSourceUpdateMode.Never, String.Empty)
            txtAnno.DataBindings.Add("Text", bsHeader, "MacchinaAnno", True, DataSourceUpdateMode.Never, String.Empty)

            ' Unlike its neighbours, this binding passes False for formattingEnabled, so the
            ' null-value argument takes no part in converting the displayed text.
            txtRagioneSociale.DataBindings.Add("Text", bsHeader, "AziendaRagionesociale", False, DataSourceUpdateMode.Never, String.Empty)
            txtPIVA.DataBindings.Add("Text", bsHeader, "AziendaPIVA", True, DataSourceUpdateMode.Never, String.Empty)
            txtIndirizzo.DataBindings.Add("Text", bsHeader, "AziendaIndirizzo", True, DataSourceUpdateMode.Never, String.Empty)
            txtCitta.DataBindings.Add("Text", bsHeader, "AziendaCitta", True, DataSourceUpdateMode.Never, String.Empty)
            txtCAP.DataBindings.Add("Text", bsHeader, "AziendaCAP", True, DataSourceUpdateMode.Never, String.Empty)
            txtProvincia.DataBindings.Add("Text", bsHeader, "AziendaProvincia", True, DataSourceUpdateMode.Never, String.Empty)
            txtNazione.DataBindings.Add("Text", bsHeader, "AziendaNazione", True, DataSourceUpdateMode.Never, String.Empty)
        End If
        Return IsBound
    End Function

#Region "Properties"

#Region "Public"

    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    ''' <summary>
    ''' Resolved each time it is read to the folder that holds the running application.
    ''' </summary>
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' The same constant is handed to clReportMan in Init, so the report manager and the form work
    ''' on the same table name.
    ''' </summary>
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "DOCFTMC"
        End Get
    End Property

    ''' <summary>
    ''' Filled only by SelectedDocument. An empty value means no document CI is known yet, or that
    ''' the row's CI was null.
    ''' </summary>
    Private sCI As String = String.Empty
    ''' <summary>
    ''' Returns the cached CI when one exists, and otherwise falls back to the base CI of the
    ''' FascicoloTecnico table. Before the first sync the cache is empty, so the base value is used;
    ''' once a row with CI "X" is selected, the getter returns "X".
    ''' </summary>
    Public Overrides Property CI() As String
        Get
            If Not String.IsNullOrEmpty(sCI) Then
                Return sCI
            Else
                Return MyBase.CI("FascicoloTecnico")
            End If
        End Get
        Protected Set(ByVal Value As String)
            sCI = Value
        End Set
    End Property

    ''' <summary>
    ''' A new document (empty ObjectGUID) gets the generic title and leaves the tooltip unchanged.
    ''' An existing one shows its CI with the short label in the title and the long label in the
    ''' tooltip.
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sText As String

        If Parameters.ObjectGUID = Guid.Empty Then
            sText = BaseApp.GetString("Targa di Marcatura CE")
        Else
            sText = Me.CI & " (" & BaseApp.GetString("Targa") & ")"
            Me.ToolTipText = Me.CI & " (" & BaseApp.GetString("Targa di Marcatura CE") & ")"
        End If
        Me.Text = sText
        TabText = sText
    End Sub

    ''' <summary>
    ''' Tries the base lookup first. Only if that fails does it ask the window manager to reveal the
    ''' FascicoloTecnico node with the same object GUID. An exception is logged and the method then
    ''' returns False.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean

        Dim bFound As Boolean = False
        Try
            bFound = MyBase.proEnsureVisibleInTree
            If Not bFound Then
                bFound = Jallavik.Framework.UI.FormManager.FormManager(Of Jallavik.Macchine.Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Parameters.ObjectGUID, False, False)
            End If
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
        End Try

        Return bFound
    End Function

    ''' <summary>
    ''' The document CI is the only argument passed to the event, and the event's result is returned
    ''' as is.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(11550, New String() {CI})
    End Function

    ''' <summary>
    ''' Chooses the event by the kind of failure: no exception, a DBConcurrencyException (raised
    ''' when a save finds that the row has changed since it was loaded), or anything else. The
    ''' exception itself is forwarded for the last two.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ByVal ex As System.Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(11545, New String() {CI})
        ElseIf TypeOf ex Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(11547, ex, New String() {CI})
        Else
            Return BaseApp.Current.EventMan.Generate(11546, ex, New String() {CI})
        End If
    End Function


#End Region


#Region "Customer Implementation"

    ''' <summary>
    ''' The setter always stores the value through the base first, then copies it into the matching
    ''' GUID property for three keys. A Guid is used directly and a String is parsed. Any other
    ''' type, or Nothing, leaves the property unchanged, and a malformed string throws from the Guid
    ''' constructor after the base has already stored it.
    ''' </summary>
    Default Public Overloads Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            MyBase.ExtraParameters(sKey) = value
            'Scanso IsNumeric perchè le macchine non hanno ID
            If sKey = "GUIDP" And value IsNot Nothing Then
                If TypeOf (value) Is Guid Then
                    GUIDP_Macchina = CType(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    GUIDP_Macchina = New Guid(CType(value, String))
                End If
            ElseIf sKey = "GUIDP_AZIENDA" And value IsNot Nothing Then
                If TypeOf (value) Is Guid Then
                    GUIDP_Azienda = CType(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    GUIDP_Azienda = New Guid(CType(value, String))
                End If
            ElseIf sKey = "GUIDP_PROGETTO" And value IsNot Nothing Then
                If TypeOf (value) Is Guid Then
                    GUIDP_Progetto = CType(value, Guid)
                ElseIf TypeOf (value) Is String Then
                    GUIDP_Progetto = New Guid(CType(value, String))
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cached on first read. Nothing in this class clears it, so later changes to the role or to
    ''' the GUID properties do not reach an already computed value.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' For the two Config roles, it loads relations, takes authorisation 12354 and grants Tutto on
    ''' the azienda GUID (Config_2) or on the progetto GUID (Config_1). Other roles get 12305. If
    ''' the library returns Nothing in either branch, the base requirement is used instead.
    ''' </summary>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Then
                    MyBase.proLoadRelazioni()
                    cAutMin = clUtente.LibreriaAutorizzazioni(12354)
                    If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Then
                        cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto
                    End If
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(12305)
                End If
            End If
            If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            Return cAutMin
        End Get
    End Property

    ''' <summary>
    ''' For a Config role whose authorisation 12354 or 12374 already allows this object, an azienda
    ''' or progetto value of Tutto is extended to the object GUID, unless that GUID is empty. In
    ''' every case the value is then stored through the base.
    ''' </summary>
    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Or _
                clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2) _
                    AndAlso (value.ID = 12354 Or value.ID = 12374) _
                    AndAlso value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Consenti Then
                proLoadRelazioni()
                'Se l'autorizzazione ha GUID di Azienda e/o di Progetto pari a 255
                'assegno l'autorizzazione anche al GUID dell'oggetto
                If (value.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or _
                    value.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto) _
                        AndAlso Not Parameters.ObjectGUID = Guid.Empty Then
                    value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
                End If
            End If
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the base flag first, then makes the document text boxes read-only when disabled.
    ''' barDatiTarga follows the value here, replacing the state chosen earlier from the grid layout
    ''' load.
    ''' </summary>
    Public Overrides Property EnableControls() As Boolean
        Get
            Return MyBase.EnableControls
        End Get
        Set(ByVal value As Boolean)
            MyBase.EnableControls = value
            txtFascicoloTecnicoCI.ReadOnly = Not value
            txtFascicoloTecnicoRevisione.ReadOnly = Not value
            comFascicoloTecnicoLocalizzazione.Enabled = False
            txtFascicoloTecnicoDS.ReadOnly = Not value
            barDatiTarga.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' For the two listed authorisations, editing is enabled if any one of the three GUIDs has
    ''' Tutto. For example, an azienda at Tutto with the object only at Consenti still enables the
    ''' controls. Any other authorisation is handled by the base.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        Dim aut As clAutorizzazioneUtente = AutorizzazioneUtente
        If aut.ID = 12354 Or aut.ID = 12374 Then 'lettura (12354) / lettura e modifica (12374)
            If aut.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or _
                aut.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto Or _
                aut.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub

    ''' <summary>
    ''' All three GUID properties stay Guid.Empty until ExtraParameters receives their key. The
    ''' authorisation code uses them as lookup keys even when they are still empty.
    ''' </summary>
    Private gGUIDP_Macchina As Guid = Guid.Empty
    Public Property GUIDP_Macchina As Guid
        Get
            Return gGUIDP_Macchina
        End Get
        Protected Set(value As Guid)
            gGUIDP_Macchina = value
        End Set
    End Property

    Private gGUIDP_Progetto As Guid = Guid.Empty
    Public Property GUIDP_Progetto As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property

    Private gGUIDP_Azienda As Guid = Guid.Empty
    Public Property GUIDP_Azienda As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    ''' <summary>
    ''' Caches the document's localisation, CI and revision so that eAfterUpdate can detect changes.
    ''' A null localisation becomes "IT", and " en " becomes "EN". Setting Nothing clears all three
    ''' to empty strings.
    ''' </summary>
    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing
    Public Property SelectedDocument As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(value As cemfuDataSet.FascicoloTecnicoRow)
            rowSelectedDocument = value
            If value IsNot Nothing Then
                LocalizzazioneDocumento = If(value.IsLocalizzazioneNull, "IT", value.Localizzazione.Trim.ToUpperInvariant)
                CI = If(value.IsCINull, String.Empty, value.CI)
                RevisioneDocumento = If(value.IsRevisioneNull, String.Empty, value.Revisione)
            Else
                LocalizzazioneDocumento = String.Empty
                CI = String.Empty
                RevisioneDocumento = String.Empty
            End If
        End Set
    End Property

    ''' <summary>
    ''' An empty value is not "IT", so report preparation treats a document with no cached
    ''' localisation as a non-Italian one.
    ''' </summary>
    Private sLocalizzazioneDocumento As String = String.Empty
    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(value As String)
            sLocalizzazioneDocumento = value
        End Set
    End Property

    Private sRevisioneDocumento As String = String.Empty
    Public Property RevisioneDocumento As String
        Get
            Return sRevisioneDocumento
        End Get
        Protected Set(value As String)
            sRevisioneDocumento = value
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' Re-reads ReportHeaderViewer for this object into the shared dataset, then copies Matricola,
    ''' Uso and DenoCommerciale from the header into the docFTMC row, keeping nulls as nulls. Both
    ''' binding sources are reset so the controls re-read their current row. It returns True even if
    ''' either row is missing, and returns False only after an exception has raised an event.
    ''' </summary>
    Private Function priImpostaMacchina() As Boolean
        Dim bRes As Boolean = False
        Try
            Dim oConsumer As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = factory.Create(Of DataSet)("ReportHeaderViewer")
            Using clCommand As New DataObjectCommand("SyncReportHeaderViewer", Parameters.ObjectGUID, New String() {"ReportHeaderViewer"})
                oConsumer.Fill(ConsumerDataSource, clCommand)
            End Using

            ' The cast below is guarded by this type check. A dataset of another type skips the
            ' copy but still counts as success.
            If ConsumerDataSource IsNot Nothing AndAlso TypeOf ConsumerDataSource Is cemfuDataSet Then
                Dim cem As cemfuDataSet = ConsumerDataSource
                Dim row As cemfuDataSet.docFTMCRow = cem.docFTMC.FindByGUID(Parameters.ObjectGUID)
                ' The header is looked up by the doc row's GUID, which FindByGUID matched to
                ' ObjectGUID, so both rows describe the same document.
                Dim header As cemfuDataSet.ReportHeaderViewerRow = If(row IsNot Nothing, cem.ReportHeaderViewer.FindByDocGUID(row.GUID), Nothing)
                If row IsNot Nothing AndAlso header IsNot Nothing Then
                    If Not header.IsMacchinaMatricolaNull Then
                        row.Matricola = header.MacchinaMatricola
                    Else
                        row.SetMatricolaNull()
                    End If
                    If Not header.IsMacchinaUsoNull Then
                        row.Uso = header.MacchinaUso
                    Else
                        row.SetUsoNull()
                    End If
                    If Not header.IsDenoCommercialeNull Then
                        row.DenoCommerciale = header.DenoCommerciale
                    Else
                        row.SetDenoCommercialeNull()
                    End If
                    bsHeader.ResetCurrentItem()
                    bsOggetto.ResetCurrentItem()
                End If
            End If
            bRes = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            bRes = False
        End Try
        Return bRes
    End Function

    ''' <summary>
    ''' Runs after every sync and selects the FascicoloTecnico parent of this document's row. If the
    ''' row is not found, the previous SelectedDocument is kept.
    ''' </summary>
    Private Sub frmDocMC_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        If ConsumerDataSource IsNot Nothing AndAlso TypeOf ConsumerDataSource Is cemfuDataSet Then
            Dim doc As cemfuDataSet.docFTMCRow = CType(ConsumerDataSource, cemfuDataSet).docFTMC.FindByGUID(Parameters.ObjectGUID)
            If doc IsNot Nothing Then SelectedDocument = doc.FascicoloTecnicoRow
        End If
    End Sub

    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocMC_eAfterSync_Legacy(sender As Object, e As FactoryConsumerCancelEventArgs)
        If ConsumerDataSource IsNot Nothing AndAlso TypeOf ConsumerDataSource Is cemfuDataSet Then
            Dim ds As cemfuDataSet = ConsumerDataSource
            Dim docRow As cemfuDataSet.docFTMCRow = ds.docFTMC.FindByGUID(Parameters.ObjectGUID)
            If docRow IsNot Nothing Then
                Dim headerRowViewer As cemfuDataSet.ReportHeaderViewerRow = ds.ReportHeaderViewer.FindByDocGUID(docRow.GUID)
                If headerRowViewer IsNot Nothing Then
                    'Reimposto uno sfondo a strisce. Questo perchè se il fascicolo è stato
                    'creato a partire da una macchina senza componenti (ad es. Pressa piegatrice) 
                    'il campo "Linea" risulta False e lo sfondo diventa semplice, mentre se
                    'viene modificata la targa e impostata una macchina con componenti 
                    'lo sfondo deve ridiventare unicolore


                    If (Not headerRowViewer.IsflLineaNull AndAlso headerRowViewer.flLinea) Then
                        tbrReset.Image = My.Resources.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"
                        comComponenti.DisplayMember = "DS"
                        comComponenti.ValueMember = "Value"
                        comComponenti.DataSource = bsStatoComponenti
                        comComponenti.Enabled = EnableControls
                        proBindingControl(comComponenti, "Componenti", bsOggetto)
                    End If
                End If
                SelectedDocument = docRow.FascicoloTecnicoRow
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes CI, localisation and revision from the row with the same null rules as
    ''' SelectedDocument. If any one differs from the cache, the cache is refreshed and the
    ''' FascicoloTecnico view is reloaded. A revision changed from "A" to "B" triggers one reload; a
    ''' later save with no change triggers none.
    ''' </summary>
    Private Sub frmDocMC_eAfterUpdate(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate
        If SelectedDocument IsNot Nothing Then
            Dim sDocCI As String = If(SelectedDocument.IsCINull, String.Empty, SelectedDocument.CI)
            Dim sLoc As String = If(SelectedDocument.IsLocalizzazioneNull, "IT", SelectedDocument.Localizzazione.Trim.ToUpperInvariant)
            Dim sRev As String = If(SelectedDocument.IsRevisioneNull, String.Empty, SelectedDocument.Revisione)

            ' The CI comparison reads the sCI field, not the CI property, so the fallback to the
            ' base CI plays no part here.
            If sDocCI <> sCI Or sLoc <> LocalizzazioneDocumento Or sRev <> RevisioneDocumento Then
                Me.SelectedDocument = SelectedDocument
                Jallavik.Framework.UI.FormManager.FormManager.Current.OnReload("FascicoloTecnico", Parameters.ObjectGUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Commits any pending edit in bsFascicoloTecnico before the base saves, so the last typed
    ''' value is not lost.
    ''' </summary>
    Private Sub frmDocMC_eBeforeUpdate(sender As Object, e As CancelEventArgs) Handles Me.eBeforeUpdate
        bsFascicoloTecnico.EndEdit()
    End Sub

    ''' <summary>
    ''' The sync list also fetches ReportHeaderViewer, while eUpdate leaves it out, matching the
    ''' header bindings that never write back.
    ''' </summary>
    Private Sub frmDocMC_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTMCDato")
        e.Command.ChildTables.Add("Norma")
        e.Command.ChildTables.Add("ReportHeaderViewer")
    End Sub

    Private Sub frmDocMC_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTMCDato")
        e.Command.ChildTables.Add("Norma")
    End Sub

    ''' <summary>
    ''' Runs only when the dataset already holds this document and its header at load time. When
    ''' flLinea is true, it swaps the reset image and fills the components combo from the locale
    ''' dataset. DisplayMember and ValueMember are set before DataSource, and the combo is then
    ''' bound to the Componenti field of bsOggetto.
    ''' </summary>
    Private Sub frmDocMC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ConsumerDataSource IsNot Nothing AndAlso TypeOf ConsumerDataSource Is cemfuDataSet Then
            Dim ds As cemfuDataSet = ConsumerDataSource
            Dim docRow As cemfuDataSet.docFTMCRow = ds.docFTMC.FindByGUID(Parameters.ObjectGUID)
            If docRow IsNot Nothing Then
                Dim headerRowViewer As cemfuDataSet.ReportHeaderViewerRow = ds.ReportHeaderViewer.FindByDocGUID(docRow.GUID)
                If headerRowViewer IsNot Nothing Then
                    'Reimposto uno sfondo a strisce. Questo perchè se il fascicolo è stato
                    'creato a partire da una macchina senza componenti (ad es. Pressa piegatrice) 
                    'il campo "Linea" risulta False e lo sfondo diventa semplice, mentre se
                    'viene modificata la targa e impostata una macchina con componenti 
                    'lo sfondo deve ridiventare unicolore
                    If (Not headerRowViewer.IsflLineaNull AndAlso headerRowViewer.flLinea) Then
                        tbrReset.Image = My.Resources.Resources.tbrResetMa1s24
                        bsStatoComponenti.DataSource = BaseApp.Current.LocaleDataSet
                        bsStatoComponenti.DataMember = "StatoComponentiDCF"
                        comComponenti.DisplayMember = "DS"
                        comComponenti.ValueMember = "Value"
                        comComponenti.DataSource = bsStatoComponenti
                        comComponenti.Enabled = EnableControls
                        proBindingControl(comComponenti, "Componenti", bsOggetto)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The null check covers a form closed before Init created the report manager.
    ''' </summary>
    Private Sub frmDocMC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If ReportManager IsNot Nothing Then
            RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
    End Sub

    ''' <summary>
    ''' Runs before a report is built. It needs the LocalReportFormula table from the application's
    ''' report data; without that table nothing is set. For a non-"IT" document, a first
    ''' localisation query chooses between event 11533 and 11532 for the second query. When the
    ''' second result differs from the document localisation, the user's answer decides: Yes
    ''' translates the formula table, Cancel stops the report, and any other answer lets it run.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        ' CType throws InvalidCastException if BaseApp.Current is not a CEMApp.
        Dim ds As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
        Dim t As DataTable = If(ds.Tables.Contains("LocalReportFormula"), ds.Tables.Item("LocalReportFormula"), Nothing)
        If t IsNot Nothing Then
            ReportManager.ReportParameter(enDefaultReportParameters.LocalReportFormulaName.ToString) = t
            ReportManager.ReportParameter(enDefaultReportParameters.ReportLocaleName.ToString) = "{@ReportLocale}"
            If LocalizzazioneDocumento <> "IT" Then
                'Permette la traduzione gestendo i macchinari inseriti prima dell'adeguamento 
                'del plugin all'adozione della localizzazione. 
                'Se non ho la traduzione del macchinario lo traduco al volo
                Dim MachineWithNoTranslation As Boolean = BaseApp.Current.GetSupportedLocalisation(LocalizzazioneDocumento, "Bing") = LocalizzazioneDocumento
                If BaseApp.Current.GetSupportedLocalisation(LocalizzazioneDocumento, "MC", If(MachineWithNoTranslation, 11533, 11532), New String() {e.ReportTitle}) <> LocalizzazioneDocumento Then
                    Dim bRes As enMsgBoxResult = BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
                    Dim bTranslate As Boolean = False
                    If bRes = enMsgBoxResult.Yes Then
                        bTranslate = TranslateMe(t, LocalizzazioneDocumento)
                    ElseIf bRes = enMsgBoxResult.Cancel Then
                        e.Cancel = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows tab P3, then asks for confirmation with the document CI. Only Yes re-reads the machine
    ''' data. If that fails, the event raised inside priImpostaMacchina is displayed.
    ''' </summary>
    Private Sub tbrReset_Click(sender As Object, e As EventArgs)
        T1.SelectedTab = P3
        BaseApp.Current.EventMan.Generate(11541, New String() {CI})
        If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
            If Not priImpostaMacchina() Then BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' txtMacchine is editable only when the second entry (index 1) is selected. Index 0, or -1
    ''' with no selection, makes it read-only and disabled.
    ''' </summary>
    Private Sub comComponenti_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comComponenti.SelectedIndexChanged
        txtMacchine.ReadOnly = Not (comComponenti.SelectedIndex = 1)
        txtMacchine.Enabled = Not txtMacchine.ReadOnly
    End Sub

    ''' <summary>
    ''' Adding needs only EnableControls. Deleting and showing properties also need a selected grid
    ''' row, through CanDelete and CanShowProperties.
    ''' </summary>
    Private Sub buAddDato_Click(sender As Object, e As EventArgs) Handles buAddDato.Click
        If EnableControls Then
            ShowPropertiesNewItem()
        End If
    End Sub

    Private Sub buDelDato_Click(sender As Object, e As EventArgs) Handles buDelDato.Click
        If CanDelete Then
            Delete()
        End If
    End Sub

    Private Sub grdDati_DoubleClick(sender As Object, e As EventArgs) Handles grdDati.DoubleClick
        If CanShowProperties Then
            ShowProperties()
        End If
    End Sub

    Private Sub buProDato_Click(sender As Object, e As EventArgs) Handles buProDato.Click
        If CanShowProperties Then
            ShowProperties()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the two row buttons in step with the selection, so they are disabled whenever no row
    ''' is selected.
    ''' </summary>
    Private Sub grdDati_SelectedIndexChanged(sender As Object, e As EventArgs) Handles grdDati.SelectedIndexChanged
        buDelDato.Enabled = CanDelete
        buProDato.Enabled = CanShowProperties
    End Sub

#Region "Init"

    ''' <summary>
    ''' Setting panMain to child index 0 puts it at the front of the z-order. WinForms docks front
    ''' controls last, so the panel fills whatever space the two bars leave.
    ''' </summary>
    Public Sub New()

        ' Questa chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()
        Controls.SetChildIndex(panMain, 0)
        Controls.SetChildIndex(barMain, 1)
        Controls.SetChildIndex(barMenu, 2)

        ' Aggiungere le istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            InitializeMoreComponent()
        End If

    End Sub


    ''' <summary>
    ''' Builds the controls that exist only at runtime, with layout suspended. An exception is
    ''' logged, and the Finally block still resumes layout, so a failure part-way leaves the rest of
    ''' the form usable.
    ''' </summary>
    Private Sub InitializeMoreComponent()
        Me.SuspendLayout()
        Try
            Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(frmDocMC))
            tbrReset = New ToolStripButton
            tbrReset.Image = My.Resources.Resources.tbrResetMa0s24
            ' MergeAction and MergeIndex apply when this strip is merged into a parent strip;
            ' Insert(1, ...) places the button second in the local bar.
            tbrReset.MergeAction = MergeAction.Insert
            tbrReset.MergeIndex = 16
            tbrReset.TextImageRelation = TextImageRelation.ImageAboveText
            tbrReset.Name = "tbrReset"
            tbrReset.Text = BaseApp.GetString("Re-imposta macchina")
            AddHandler tbrReset.Click, AddressOf tbrReset_Click
            barMain.Items.Insert(1, tbrReset)

            Dim s As String = String.Format("({0})", BaseApp.GetString("Data documento"))
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(comDtDoc, s) Then
                cusdtDoc = New ucCustomPaintTextBox(comDtDoc)
                cusdtDoc.ShadowText = s
            End If

            grdDati = New Framework.UI.List.ucDataListView
            CType(Me.grdDati, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panMain.Panel2.Controls.Add(grdDati)
            'OLV START
            grdDati.AllowWordWrap = False
            Me.grdDati.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
            grdDati.EmptyListMsg = BaseApp.GetString("Nessun dato della targa inserito")
            grdDati.Location = New System.Drawing.Point(0, 28)
            grdDati.Size = New System.Drawing.Size(632, 114)
            grdDati.TabIndex = 1
            ' Dock Fill governs the grid's final placement, so the anchor, location and size set
            ' above only serve as starting values.
            grdDati.Dock = DockStyle.Fill

            grdDati.ColumnCheckVisible = False
            grdDati.ColumnIconVisible = False
            grdDati.ColumnRadioVisible = False
            grdDati.BorderStyle = System.Windows.Forms.BorderStyle.None
            grdDati.FullRowSelect = True
            grdDati.GridLines = True
            grdDati.HideSelection = False
            grdDati.MultiSelect = False
            grdDati.Name = "grdDati"
            grdDati.Overlay = Nothing
            grdDati.OwnerDraw = True
            ' SelectedGUID reads this key, and Delete and ShowProperties use it to find the
            ' docFTMCDato row.
            grdDati.PrimaryKeyName = "GUID"

            grdDati.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
            ' Alpha 15 out of 255 gives a faint, mostly transparent tint over the selected column.
            grdDati.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
            grdDati.ShowCommandMenuOnRightClick = True
            grdDati.ShowGroups = False
            Me.hlpProv.SetShowHelp(grdDati, CType(resources.GetObject("grdDati.ShowHelp"), Boolean))
            grdDati.TintSortColumn = True
            grdDati.UseCompatibleStateImageBehavior = False
            grdDati.UseCustomSelectionColors = True
            grdDati.UseFiltering = True
            grdDati.View = System.Windows.Forms.View.Details
            grdDati.BringToFront()

            'OLV END

            CType(Me.grdDati, System.ComponentModel.ISupportInitialize).EndInit()
            ' The grid and the plate toolbar start enabled only if the saved column layout loads.
            ' EnableControls later sets the toolbar again.
            If grdDati.LoadLayout("MC1.DOC.DAT") Then
                grdDati.Enabled = True
                barDatiTarga.Enabled = True
            Else
                grdDati.Enabled = False
                barDatiTarga.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub

#End Region

#Region "Interface"


    ''' <summary>
    ''' Copy, cut, paste, undo, redo and select-all all report False, so only delete and properties
    ''' are offered through ISupportsEdit.
    ''' </summary>
    Public ReadOnly Property CanCopy As Boolean Implements ISupportsEdit.CanCopy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanCut As Boolean Implements ISupportsEdit.CanCut
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Uses the same rule as CanShowProperties, so a grid with SelectedIndex -1 allows neither
    ''' action.
    ''' </summary>
    Public ReadOnly Property CanDelete As Boolean Implements ISupportsEdit.CanDelete
        Get
            Return CanShowProperties
        End Get
    End Property

    Public ReadOnly Property CanPaste As Boolean Implements ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanShowProperties As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            ' grdDati is tested before SelectedIndex, so calls made before
            ' InitializeMoreComponent, or in design mode, return False instead of throwing.
            Return EnableControls AndAlso grdDati IsNot Nothing AndAlso Not grdDati.SelectedIndex < 0
        End Get
    End Property

    Public ReadOnly Property CanUndo As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Copy() Implements ISupportsEdit.Copy

    End Sub

    Public Sub Cut() Implements ISupportsEdit.Cut

    End Sub

    ''' <summary>
    ''' Marks the selected row as deleted, refreshes bsTarga and saves at once with UpdateItem under
    ''' a wait cursor. It saves even if the row was not found. On failure the pending event is
    ''' shown. The buttons are then refreshed, because the selection is gone.
    ''' </summary>
    Public Sub Delete() Implements ISupportsEdit.Delete
        If grdDati.SelectedIndex >= 0 Then
            Dim guidItem As Guid = grdDati.SelectedGUID
            Dim rowTarga As cemfuDataSet.docFTMCDatoRow = CType(ConsumerDataSource, cemfuDataSet).docFTMCDato.FindByGUID(guidItem)
            Dim bRes As Boolean = False

            If rowTarga IsNot Nothing Then
                rowTarga.Delete()
            End If
            bsTarga.ResetBindings(False)
            Using New clWaitCursor
                bRes = UpdateItem()
            End Using
            If Not bRes Then BaseApp.Current.EventMan.Display()
            buProDato.Enabled = CanShowProperties
            buDelDato.Enabled = CanDelete
        End If
    End Sub

    Public Sub Paste() Implements ISupportsEdit.Paste

    End Sub

    Public Sub Redo() Implements ISupportsEdit.Redo

    End Sub

    Public ReadOnly Property RedoVisible As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll

    End Sub

    ''' <summary>
    ''' Opens the editor in the document's localisation, with null fields shown as empty. On OK,
    ''' empty text is stored as null and anything else is written to the row. Cancel leaves the row
    ''' untouched. Nothing is saved here; the change waits for the form's next update.
    ''' </summary>
    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        If grdDati.SelectedIndex >= 0 Then
            Dim guidItem As Guid = grdDati.SelectedGUID
            Dim rowTarga As cemfuDataSet.docFTMCDatoRow = CType(ConsumerDataSource, cemfuDataSet).docFTMCDato.FindByGUID(guidItem)
            If rowTarga IsNot Nothing Then
                Using actDlg As New frmToolMCDato(LocalizzazioneDocumento)
                actDlg.Dato = If(rowTarga.IsDatoNull, String.Empty, rowTarga.Dato)
                actDlg.Valore = If(rowTarga.IsValoreNull, String.Empty, rowTarga.Valore)
                If actDlg.ShowDialog = DialogResult.OK Then
                    If String.IsNullOrEmpty(actDlg.Dato) Then
                        rowTarga.SetDatoNull()
                    Else
                        rowTarga.Dato = actDlg.Dato
                    End If
                    If String.IsNullOrEmpty(actDlg.Valore) Then
                        rowTarga.SetValoreNull()
                    Else
                        rowTarga.Valore = actDlg.Valore
                    End If
                End If
                End Using
            End If
            bsTarga.ResetBindings(False)
        End If
    End Sub

    ''' <summary>
    ''' Creates a new plate row only on OK. The row gets a fresh GUID and is linked to this document
    ''' through GUIDP_docFTMC. Unlike ShowProperties, the text is stored exactly as returned, so
    ''' empty values stay empty strings rather than becoming null. The row is added to the dataset
    ''' without being saved.
    ''' </summary>
    Public Sub ShowPropertiesNewItem()
        Using frm As New frmToolMCDato(LocalizzazioneDocumento)
        frm.Dato = String.Empty
        frm.Valore = String.Empty
        If frm.ShowDialog = DialogResult.OK Then
            Dim sDato As String = frm.Dato
            Dim sValore As String = frm.Valore
            Dim oConsumerData As cemfuDataSet = ConsumerDataSource
            Dim rowTarga As cemfuDataSet.docFTMCDatoRow = oConsumerData.docFTMCDato.NewdocFTMCDatoRow
            rowTarga.GUID = Guid.NewGuid
            rowTarga.GUIDP_docFTMC = Parameters.ObjectGUID
            ' ID starts at 0 for every new row.
            rowTarga.ID = 0
            rowTarga.Dato = sDato
            rowTarga.Valore = sValore
            oConsumerData.docFTMCDato.AdddocFTMCDatoRow(rowTarga)
            bsTarga.ResetBindings(False)
        End If
        End Using
    End Sub

    Public Sub Undo() Implements ISupportsEdit.Undo

    End Sub

    Public ReadOnly Property UndoVisible As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

#End Region

End Class
