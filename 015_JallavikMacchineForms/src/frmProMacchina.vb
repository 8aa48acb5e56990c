' Edits one machine record from the "Macchina" table as a property window. When the framework
' raises eInitExternal, the form loads directives, risk-assessment schemas, logos and projects
' into the shared typed dataset, then reacts to the framework's new-item, sync, before-update,
' update and after-update events. The selected directive (SelectedDir) drives the General,
' CE-marking process and certification tabs. The marking-process DataSet shown in uProcesso is
' saved through DataObjectFactoryAssistant before the main row is written, and is used to generate
' a default technical file afterwards. Authorization depends on the user role and on the project
' and company GUIDs passed in through ExtraParameters, and the typology (machine, line or
' component) taken from the owning project sets titles, tab texts and the icon.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports System.ComponentModel
Imports System.Text
Imports frmPro = Jallavik.Macchine.Core.WinManager.Forms.frmPro
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.App
Imports Jallavik.Macchine.Core.Export.HTML.Tips
Imports Jallavik.Macchine.Forms.UI.Trees


<CALVIVANWindow("Macchina.pro", False)> _
Partial Public Class frmProMacchina
    Inherits frmPro

#Region "Macchina enum"
    ''' <summary>
    ''' The three typologies are stored in the row as two columns: Macchina clears GUIDP_Macchina
    ''' and flLinea, Linea points GUIDP_Macchina at the row's own GUID with flLinea True, and
    ''' Componente points it at the line's GUID with flLinea False (see SetTipologia).
    ''' </summary>
    Protected Enum enTipologiaMacchina
        Macchina
        Linea
        Componente
    End Enum
#End Region 'Macchina enum

#Region "Members"
    ''' <summary>
    ''' State icons for the Macchina table, built in the constructor and bound to comStato; it stays
    ''' Nothing when the locale dataset had no tables.
    ''' </summary>
    Private ilStato16 As ImageList = Nothing
    ''' <summary>
    ''' These four painters are created only when the native cue banner cannot be set on their
    ''' control, and they then draw the hint text themselves; otherwise they stay Nothing.
    ''' </summary>
    Private cusdtRevisione As ucCustomPaintTextBox = Nothing
    Private cuscomGUID_SchemaVR As ucCustomPaintTextBox = Nothing
    Private custxtMarchio As ucCustomPaintTextBox = Nothing
    Private cuscomTipoProdotto As ucCustomPaintTextBox = Nothing
    ''' <summary>
    ''' Created only outside design mode and only when the locale dataset has tables; priEditOggetto
    ''' uses it without a null check.
    ''' </summary>
    Private diaOpen As OpenFileDialog
    ''' <summary>
    ''' priEditOggetto picks an entry by the dialog's FilterIndex minus one, so a position in this
    ''' array is paired with a filter position. The whole array is also the parameter of the
    ''' FillByLogo command in priLoadLoghi.
    ''' </summary>
    Private cStandards() As clImageStandard = {clImageStandard.Formato16_9, _
                                    clImageStandard.A5, _
                                    clImageStandard.APS_C}
    ''' <summary>
    ''' Number given to the next new machine: eAfterNewItem sets it to CountMacchina + 1, and
    ''' eAfterUpdate writes it back to the global only when it is above zero, so records that were
    ''' only opened leave the counter alone.
    ''' </summary>
    Private iNewTot As Integer = 0
    ''' <summary>
    ''' Built in proInit over ConsumerDataSource; priLoadSchemi uses it to make the flattened schema
    ''' table.
    ''' </summary>
    Private cDsHelper As Framework.Data.clDataSetHelper = Nothing
    ''' <summary>
    ''' Name of the table that the helper creates inside ConsumerDataSource and that bsSchema is
    ''' bound to.
    ''' </summary>
    Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"
    ''' <summary>
    ''' Entries of the form FK_docFTVR_FascicoloTecnico.Column Alias pull a column from the related
    ''' row under the alias; bare names come from docFTVR itself. The bsSchema filters and sort
    ''' depend on the aliases Stato, Tipo, CI and Localizzazione and on GUID_Norma.
    ''' </summary>
    Private Const DOCFTVR_VIEW_FIELDS As String = _
            "GUID, FK_docFTVR_FascicoloTecnico.Titolo CI, FK_docFTVR_FascicoloTecnico.Stato Stato, FK_docFTVR_FascicoloTecnico.Tipo Tipo, FK_docFTVR_FascicoloTecnico.Revisione Revisione, " & _
            "GUID_Norma, Firma, Mansione, FK_docFTVR_FascicoloTecnico.CI Maschera, FK_docFTVR_FascicoloTecnico.DS DS, FK_docFTVR_FascicoloTecnico.Localizzazione Localizzazione"
    ''' <summary>
    ''' Cache for AutorizzazioneMinimaRichiesta; once set it is never recomputed for this form
    ''' instance.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    Private rowSelectedDir As Datasets.cemfuDataSet.NormaRow = Nothing
    ''' <summary>
    ''' Backing field of ProcessoMarcatura; it holds whichever dataset was last loaded into the
    ''' uProcesso tree without error.
    ''' </summary>
    Private dsProcessoMarcatura As System.Data.DataSet = Nothing
    ''' <summary>
    ''' Explicit dirty flag; IsProcessoMarcaturaModi also reports the dataset's own HasChanges, so
    ''' clearing only this flag does not make the process clean.
    ''' </summary>
    Private boIsProcessoMarcaturaModi As Boolean = False
    ''' <summary>
    ''' Maps a directive or schema GUID to a process dataset. It is filled by SyncSchemi only for
    ''' new records and stays Nothing for existing ones, so TipoSchemaProcessi then returns Nothing.
    ''' </summary>
    Private dicTipoSchemaProcessi As Dictionary(Of Guid, DataSet) = Nothing
    Private dsInternalDataSource As Datasets.cemfuDataSet = Nothing
    Private cBlob As clBLOBMan = Nothing
    ''' <summary>
    ''' Starts at Macchina, and the Tipologia setter refreshes the UI only on a change, so a machine
    ''' that stays Macchina never runs that refresh.
    ''' </summary>
    Private iTipologia As enTipologiaMacchina = enTipologiaMacchina.Macchina
    ''' <summary>
    ''' Project and company GUIDs, set through ExtraParameters with the keys "GUIDP" and
    ''' "GUIDP_AZIENDA"; Guid.Empty means none was given.
    ''' </summary>
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty
#End Region 'Members

#Region "Constructor"

    Public Sub New()

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' WinForms docks child controls from the highest index down, so panMain at index 0 is laid
        ' out last and receives the space left after panTitolo and panConsole.
        Me.Controls.SetChildIndex(Me.panMain, 0)
        Me.Controls.SetChildIndex(Me.panConsole, 1)
        Me.Controls.SetChildIndex(Me.panTitolo, 2)

        ' All the setup below is skipped in the designer and when the locale dataset has no
        ' tables; in that case the dialog, the state icons and the locale bindings stay unset.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            If BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                'Dialog per l'aggiunta delle immagini.
                Me.diaOpen = New OpenFileDialog
                Me.diaOpen.Title = BaseApp.GetString("Aggiungi immagine allegata")
                Me.diaOpen.Filter = BaseApp.Current.GetDialogFilter("PIX")
                Me.diaOpen.FilterIndex = 0

                'Testi di suggerimento dei campi.
                Dim sMessage As String = String.Format("({0})", BaseApp.GetString("Data di revisione"))
                ' SetCueBanner returns False when the native hint cannot be applied. The same text
                ' is then painted by a ucCustomPaintTextBox wrapper, and the same pattern is
                ' repeated for the other hinted controls.
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comdtRevisione, sMessage) Then
                    Me.cusdtRevisione = New ucCustomPaintTextBox(Me.comdtRevisione)
                    Me.cusdtRevisione.ShadowText = sMessage
                End If
                sMessage = BaseApp.GetString("Da inserire per progetti di ""insiemi di macchine/di linea""")
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.txtMarchio, sMessage) Then
                    Me.custxtMarchio = New ucCustomPaintTextBox(Me.txtMarchio)
                    Me.custxtMarchio.ShadowText = sMessage
                End If

                'Icone.
                Me.ilStato16 = absIconManager.Current.CreateImageList(Me.DataMemberTable, enIconState.IconOnly, enIconSize.Size16x16)
                ' comStato draws the icon from this list at the row's IconIndex column, which is
                ' set as DisplayIconMember just below.
                Me.comStato.ImageList = Me.ilStato16
                ' Both combos show icons from the shared library; their data sources are bound
                ' later, by priLoadNorme and priLoadSchemi.
                Me.comGUIDDirettiva.SetIconLibrary(True)
                Me.comGUID_SchemaVR.SetIconLibrary(True)
                Me.grdProgetto.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)

                'Stato della macchina.
                Me.bsLocaleStato.DataSource = BaseApp.Current.LocaleDataSet
                ' comStato shows DS with its icon and takes CI as value; priViewIcon uses that CI,
                ' upper-cased, to choose the 32-pixel form icon.
                Me.bsLocaleStato.DataMember = "StatoMacchina"
                Me.comStato.DisplayMember = "DS"
                Me.comStato.DisplayIconMember = "IconIndex"
                Me.comStato.ValueMember = "CI"
                Me.comStato.DataSource = Me.bsLocaleStato

                'Processo di marcatura.
                Me.uProcesso.EmptyMessagePicture = absIconManager.Current.Library(enIconSize.Size64x64).Images(260)
                ' Shown by uProcesso while it has no table, for example before a schema is chosen
                ' on a new record.
                Me.uProcesso.EmptyMessage = BaseApp.GetString("Nessun metodo selezionato")

                'Stato del progetto.
                Me.bsLocaleStatoProgetto.DataSource = BaseApp.Current.LocaleDataSet
                ' Only the binding source is prepared here; no control is bound to it in this
                ' class.
                Me.bsLocaleStatoProgetto.DataMember = "StatoProgetto"

                'Statistiche.
                Me.P4.Controls.Add(Me.grdStats)
                ' grdStats is moved into its host container and made to fill it.
                Me.grdStats.Dock = DockStyle.Fill
            End If
        End If
    End Sub

#End Region 'Constructor

#Region "Framework.DataObjects.Person implementation"

    ''' <summary>
    ''' Inizializza l'oggetto.
    ''' </summary>
    ''' <returns>True se l'inizializzazione è riuscita senza errori.</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proInit() As Boolean
        'Imposta la connessione al database e il dataadapter.
        Me.ConsumerDataSource = New Datasets.cemfuDataSet
        ' The helper must wrap the same dataset instance that was just assigned as
        ' ConsumerDataSource. The base initialization runs only after both exist.
        Me.cDsHelper = New Framework.Data.clDataSetHelper(Me.ConsumerDataSource)
        Return MyBase.proInit()
    End Function

    ''' <summary>
    ''' Imposta la configurazione corrente.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Key used by the base data-object factory to choose its configuration.
            Return "cemfu.sqlclient"
        End Get
    End Property

    ''' <summary>
    ''' Imposta il percorso dei dati nel caso di file o simili.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            ' Folder of the running executable, used by the base class for file-based data.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Restituisce o imposta la tabella dati da utilizzare.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Name of the main table; it is also used for the state icon list and as the table
            ' name in field validation messages.
            Return "Macchina"
        End Get
    End Property

    ''' <summary>
    '''   Gets or sets the value of the parameter of the current business object stored with the parameter name.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            ' The value is always stored in the base first. Only the keys "GUIDP" and
            ' "GUIDP_AZIENDA" (case-sensitive) are also copied into the typed properties,
            ' accepting a Guid or a string parsed by New Guid, which throws on a malformed string;
            ' values of other types are ignored.
            MyBase.ExtraParameters(sKey) = value
            If sKey = "GUIDP" And value IsNot Nothing Then
                If TypeOf value Is Guid Then GUIDP_Progetto = CType(value, Guid) : Exit Property
                If TypeOf value Is String Then GUIDP_Progetto = New Guid(CType(value, String)) : Exit Property
            ElseIf sKey = "GUIDP_AZIENDA" And value IsNot Nothing Then
                If TypeOf value Is Guid Then GUIDP_Azienda = CType(value, Guid) : Exit Property
                If TypeOf value Is String Then GUIDP_Azienda = New Guid(CType(value, String))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Imposta o restituisce l'identificativo del progetto.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CI() As String
        Get
            ' Reads the text box rather than the bound row, so titles and messages show what is
            ' typed even before binding writes it back; the setter only forwards to the base.
            Return Me.txtCI.Text
        End Get
        Protected Set(ByVal value As String)
            MyBase.CI = value
        End Set
    End Property

#Region "Events"

    ''' <summary>
    ''' Aggiorna il titolo della pagina.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub proUpdateTitle()
        'Imposta il titolo della pagina in modo adeguato.
        Dim sTitolo As String = BaseApp.GetString("Proprietà {0}")
        ' For example a new record of type Linea gets the title pattern filled with "linea", while
        ' an existing one with CI "M1" gets "linea 'M1' " inserted, before localization of the
        ' pattern.
        If isNew = True Then
            sTitolo = String.Format(sTitolo, GetTipologiaDS.ToLower)
        Else
            sTitolo = String.Format(sTitolo, String.Concat(GetTipologiaDS.ToLower, " '", Me.CI, "' "))
        End If
        Text = sTitolo
    End Sub

    ''' <summary>
    '''   Segnala l'errore di modifiche non salvate.
    ''' </summary>
    ''' <returns>True se usciva un messagebox al quale è stato risposto "si".</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proERRUnsaved() As Boolean
        ' The event receives the lower-cased typology and CI as message arguments, and its result
        ' is passed straight back to the base form.
        Dim boRetVal As Boolean = BaseApp.Current.EventMan.Generate(11150, _
         New String() {GetTipologiaDS.ToLowerInvariant, Me.CI})
        Return boRetVal
    End Function

    ''' <summary>
    '''   Segnala l'errore del mancato completamento con successo della procedura di validazione dei dati.
    ''' </summary>
    ''' <param name="sDettagli">Dettagli dell'errore.</param>
    ''' <returns>True se usciva un messagebox al quale è stato risposto "si".</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proERRValidation(ByVal sDettagli As String) As Boolean
        Dim boRetVal As Boolean = BaseApp.Current.EventMan.Generate(11160, _
         New String() {GetTipologiaDS.ToLowerInvariant, sDettagli})
        Return boRetVal
    End Function

    ''' <summary>
    ''' Segnala l'errore del mancato salvataggio delle modifiche.
    ''' </summary>
    ''' <param name="ex">Eccezione.</param>
    ''' <returns>True se usciva un messagebox al quale è stato risposto "si".</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proERRUpdateItem(ByVal ex As System.Exception) As Boolean
        Dim boRetVal As Boolean
        If ex Is Nothing Then
            ' There are three outcomes: no exception, a DBConcurrencyException, or any other
            ' exception. Each raises its own event, and the last two also pass the exception
            ' along.
            boRetVal = BaseApp.Current.EventMan.Generate(11145, _
                New String() {GetTipologiaDS.ToLower, Me.CI})
        ElseIf TypeOf ex Is System.Data.DBConcurrencyException Then
            boRetVal = BaseApp.Current.EventMan.Generate(11147, ex, _
                New String() {GetTipologiaDS.ToLower, Me.CI})
        Else
            boRetVal = BaseApp.Current.EventMan.Generate(11146, ex, _
                New String() {GetTipologiaDS.ToLower, Me.CI})
        End If
        Return boRetVal
    End Function

    ''' <summary>
    ''' Restituisce o imposta l' integer corrispondente all'autorizzazione minima richiesta
    ''' per il caricamento del box.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            ' Computed once on first read and cached. For roles Config_1 and Config_2: a new
            ' record with no project takes entry 11155; with a project it takes 11154 and grants
            ' Tutto on the project (and on the company for Config_2); an existing record with no
            ' project takes 11105. For other roles, new records take 11155 and existing ones
            ' 11105. If the lookup gives Nothing, the base value is used.
            If cAutMin Is Nothing Then
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Then
                    If isNew And GUIDP_Progetto = Guid.Empty Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(11155)
                    ElseIf GUIDP_Progetto <> Guid.Empty Then
                        MyBase.proLoadRelazioni()
                        cAutMin = clUtente.LibreriaAutorizzazioni(11154)
                        ' This writes Tutto into the looked-up authorization object itself, so
                        ' anything else holding the same object sees the grant.
                        If cAutMin IsNot Nothing Then cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto
                        If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Then
                            cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto
                        End If
                    ElseIf Not isNew Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(11105)
                    End If
                Else
                    If isNew Then
                        cAutMin = clUtente.LibreriaAutorizzazioni(11155)
                    Else
                        cAutMin = clUtente.LibreriaAutorizzazioni(11105)
                    End If
                End If
                If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return cAutMin
        End Get
    End Property

    ''' <summary>
    ''' Restituisce o imposta l' integer corrispondente all'autorizzazione utente per la
    ''' gestione di progetti e documenti.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            ' For entries 11154 and 11174 on a new record, the GUID checked depends on the role:
            ' the project for Config_1, the company for Config_2, and Guid.Empty otherwise.
            ' Nothing is returned when that GUID lacks Tutto or the record's own GUID is Consenti,
            ' and AbilitaControlli treats Nothing as no editing.
            Dim autMin As clAutorizzazioneUtente = MyBase.AutorizzazioneUtente
            If (autMin.ID = 11154 Or autMin.ID = 11174) And isNew Then
                proLoadRelazioni()
                Dim gID As Guid = Guid.Empty
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Then
                    gID = GUIDP_Progetto
                ElseIf clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Then
                    gID = GUIDP_Azienda
                End If
                ' Or evaluates both comparisons, so ValorePerGUID is read for gID and for the
                ' record GUID in every case.
                If autMin.ValorePerGUID(gID) <> enValoreAutorizzazione.Tutto Or autMin.ValorePerGUID(GUID) = enValoreAutorizzazione.Consenti Then
                    Return Nothing
                End If
            End If
            Return autMin
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            'Apporta l'eventuale correzione su isnew
            If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2) AndAlso (value.ID = 11154 Or value.ID = 11174) AndAlso value.ValorePerGUID(GUID) = enValoreAutorizzazione.FX Then
                proLoadRelazioni()
                ' If the record's own value is FX but the company or the project is granted Tutto,
                ' an existing record is raised to Tutto before the base stores the authorization;
                ' new records keep FX.
                If value.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or value.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto Then
                    If Not isNew Then
                        value.ValorePerGUID(GUID) = enValoreAutorizzazione.Tutto
                    End If
                End If
            End If
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    '''   Sovrascrittura di AbilitaControlli dovuta ad aggiunta di override per eliminazione.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub AbilitaControlli()
        ' With no authorization, controls are disabled. For entries 11154 and 11174, editing is
        ' allowed when the company, the project or the record itself has Tutto, and the project
        ' grid is then locked so the parent project cannot change. Any other entry is left to the
        ' base logic.
        Dim autU As clAutorizzazioneUtente = AutorizzazioneUtente
        If autU Is Nothing Then
            EnableControls = False
        ElseIf autU.ID = 11154 Or autU.ID = 11174 Then
            If autU.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or autU.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto Or autU.ValorePerGUID(GUID) = enValoreAutorizzazione.Tutto Then
                EnableControls = True
                'Impedisce la modifica del parent.
                grdProgetto.Enabled = False
            Else
                EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
        ' The schema combo is editable only for new records; existing records keep it disabled
        ' even when editing is allowed.
        Me.comGUID_SchemaVR.Enabled = EnableControls And isNew
        ' The process tree is fully editable only while the form is editable, and read-only
        ' otherwise.
        uProcesso.AccessType = If(EnableControls, enTipoAccesso.Admin, enTipoAccesso.ReadOnlyAccess)
        ' Tree edits are reported as form changes only when editing is enabled at the time this
        ' method runs.
        If EnableControls Then AddHandler uProcesso.NodesChanged, AddressOf uProcesso_NodesChanged
        Me.buRevisione.Enabled = EnableControls
        Me.buAddLogo.Enabled = EnableControls
        Me.buNullLogo.Enabled = EnableControls
        Me.buDelLogo.Enabled = EnableControls
    End Sub

    ''' <summary>
    ''' Effettua il controllo delle condizioni per il salvataggio (lunghezza stringhe ecc...).
    ''' </summary>
    ''' <returns>True se l'esecuzione è riuscita correttamente.</returns>
    ''' <remarks></remarks>
    Public Overrides Function ControllaCondizioni() As Boolean
        ' Checks run in order and stop at the first failure: the database revision check, then the
        ' global CountAzienda, then CountProgetto. A missing global counts as 0 and fails, so
        ' CountAzienda 3 with no CountProgetto raises event 11141 and returns False.
        Dim boRetVal As Boolean = True
        If Not BaseApp.Current.EventMan.DBRevisionCheck(52) Then
            boRetVal = False
        ElseIf CInt(If(BaseApp.Current.GlobalObject("CountAzienda") Is Nothing, 0, BaseApp.Current.GlobalObject("CountAzienda"))) <= 0 Then
            BaseApp.Current.EventMan.Generate(11142)
            boRetVal = False
        ElseIf CInt(If(BaseApp.Current.GlobalObject("CountProgetto") Is Nothing, 0, BaseApp.Current.GlobalObject("CountProgetto"))) <= 0 Then
            BaseApp.Current.EventMan.Generate(11141)
            boRetVal = False
        End If
        Return boRetVal
    End Function

    ''' <summary>
    ''' Restituisce o imposta la direttiva selezionata.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDir() As Datasets.cemfuDataSet.NormaRow
        Get
            Return rowSelectedDir
        End Get
        Protected Set(ByVal value As Datasets.cemfuDataSet.NormaRow)
            ' There is no equality check, so assigning the same row again still rebuilds the three
            ' dependent tabs in this order.
            rowSelectedDir = value
            'Aggiorna tutte le schede.
            priViewTabGenerale()
            priViewTabProcessoMarcaturaCE()
            priViewTabProceduraCertificazione()
        End Set
    End Property

    ''' <summary>
    ''' Imposta o restituisce un riferimento alla tabella ProcessoMarcatura.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overloads Property ProcessoMarcatura() As System.Data.DataSet
        Get
            Return Me.dsProcessoMarcatura
        End Get
        Protected Set(ByVal value As System.Data.DataSet)
            'Visualizza i dati.
            If value Is Nothing Then
                ' Nothing clears the tree through the parameterless LoadTable and forgets the
                ' dataset.
                Me.uProcesso.LoadTable()
                Me.dsProcessoMarcatura = Nothing
            Else
                ' Reassigning the same instance is ignored, so the tree is not reloaded. The first
                ' table present wins, in this priority: TipoSchemaProcessoRegMac2023,
                ' TipoSchemaProcesso, MacchinaDomanda02, MacchinaDomanda01, each filtered to
                ' visible rows.
                If value IsNot Me.dsProcessoMarcatura Then
                    Try
                        Dim dtSource As System.Data.DataTable = Nothing
                        Dim sFilter As String = String.Empty
                        If value.Tables.Contains("TipoSchemaProcessoRegMac2023") Then
                            dtSource = value.Tables("TipoSchemaProcessoRegMac2023")
                            sFilter = " flVisible = True "
                        ElseIf value.Tables.Contains("TipoSchemaProcesso") Then
                            dtSource = value.Tables("TipoSchemaProcesso")
                            sFilter = " flVisible = True "
                        ElseIf value.Tables.Contains("MacchinaDomanda02") Then
                            dtSource = value.Tables("MacchinaDomanda02")
                            sFilter = " flVisible = True "
                        ElseIf value.Tables.Contains("MacchinaDomanda01") Then
                            dtSource = value.Tables("MacchinaDomanda01")
                            sFilter = " flVisible = True "
                        End If
                        ' If none of the four tables exists, LoadTable gets Nothing and an empty
                        ' filter. The field is updated only after LoadTable succeeds, so on an
                        ' exception the previous dataset stays current.
                        Me.uProcesso.LoadTable(dtSource, sFilter)
                        Me.dsProcessoMarcatura = value
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Imposta o restituisce lo stato di modifica della tabella ProcessoMarcatura.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property IsProcessoMarcaturaModi() As Boolean
        Get
            ' With no dataset the answer is False. Otherwise it is the explicit flag or, when that
            ' is False, the dataset's HasChanges, so a row edited inside the tree counts as a
            ' change even if the flag was never set.
            If ProcessoMarcatura Is Nothing Then
                Return False
            ElseIf Not Me.boIsProcessoMarcaturaModi Then
                Return ProcessoMarcatura.HasChanges
            Else
                Return Me.boIsProcessoMarcaturaModi
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            ' Setting False clears only the flag; eAfterUpdate calls AcceptChanges first so
            ' HasChanges is also False afterwards.
            Me.boIsProcessoMarcaturaModi = value
        End Set
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property TipoSchemaProcessi(ByVal gGUIDSchema As Guid) As DataSet
        Get
            Dim dsRetVal As DataSet = Nothing
            ' Returns Nothing when the dictionary does not exist (existing records) or has no
            ' entry for the GUID. Keys are looked up with directive GUIDs in
            ' priViewTabProcessoMarcaturaCE and with schema GUIDs in
            ' comGUID_SchemaVR_SelectedIndexChanged.
            If Me.dicTipoSchemaProcessi IsNot Nothing AndAlso Not Me.dicTipoSchemaProcessi.TryGetValue(gGUIDSchema, dsRetVal) Then dsRetVal = Nothing
            Return dsRetVal
        End Get
    End Property

    ''' <summary>
    ''' Restituisce o imposta il dataset solo per i contenuti riguardanti le macchine nel limite
    ''' dell'utilizzabile.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property InternalDataSource() As Datasets.cemfuDataSet
        Get
            ' Created empty on first use and separate from ConsumerDataSource; in this class only
            ' the schema tooltip lookup reads it.
            If Me.dsInternalDataSource Is Nothing Then Me.dsInternalDataSource = New Datasets.cemfuDataSet
            Return Me.dsInternalDataSource
        End Get
    End Property

    ''' <summary>
    ''' Restituisce il gestore del blob corrente.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected ReadOnly Property Blob() As clBLOBMan
        Get
            ' Created on first use and kept for the form's life; priEditOggetto and
            ' priGetFileInfoXML share this one instance.
            If Me.cBlob Is Nothing Then Me.cBlob = New clBLOBMan
            Return Me.cBlob
        End Get
    End Property

    ''' <summary>
    ''' Restituisce o imposta la tipologia della macchina nel sistema.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overridable Property Tipologia() As enTipologiaMacchina
        Get
            Return Me.iTipologia
        End Get
        Set(ByVal value As enTipologiaMacchina)
            ' The field is assigned before the refresh calls because GetTipologiaDS reads it. For
            ' Linea the CI label becomes the formatted "Nome linea:", and the two frame captions
            ' are wrapped in single spaces by sSintax.
            If Me.iTipologia <> value Then
                Me.iTipologia = value

                'Aggiorna il titolo.
                proUpdateTitle()
                'Aggiorna la descrizione delle schede.
                priViewTabHeader()
                'Aggiorno l'icona.
                priViewIcon()

                'Scrive i vari campi.
                Dim sDS As String = GetTipologiaDS.ToLower
                Dim sSintax As String = " {0} "
                Me.labCI.Text = String.Format("{0}:", BaseApp.GetStringFormat("Nome {0}", sDS))
                Me.panDS.Text = String.Format(sSintax, BaseApp.GetStringFormat("Identificazione del modello di {0}", sDS))
                Me.fraDettagli.Text = String.Format(sSintax, BaseApp.GetStringFormat("Dettagli {0}", sDS))

            End If
        End Set
    End Property

    ''' <summary>
    ''' Restituisce la descrizione tecnica della tipologia di marcatura.
    ''' </summary>
    ''' <returns>Descrizione tecnica.</returns>
    ''' <remarks></remarks>
    Protected Function GetTipologiaDS() As String
        Dim sRetVal As String
        ' Case Else covers integers cast to the enum outside its three values, which fall back to
        ' the Macchina text.
        Select Case Me.iTipologia
            Case enTipologiaMacchina.Componente
                sRetVal = BaseApp.GetString("Macchina componente")
            Case enTipologiaMacchina.Linea
                sRetVal = BaseApp.GetString("Linea")
            Case enTipologiaMacchina.Macchina
                sRetVal = BaseApp.GetString("Macchina")
            Case Else
                sRetVal = BaseApp.GetString("Macchina")
        End Select
        Return sRetVal
    End Function

    ''' <summary>
    ''' Imposta la tipologia sulla base del progetto.
    ''' </summary>
    ''' <param name="boForza">Se impostata forza la modifica del progetto della macchina in quello della linea.</param>
    ''' <remarks></remarks>
    Protected Sub SetTipologia(ByVal boForza As Boolean)

        'Controlla se il progetto corrente fa parte di una linea.
        Dim gGUIDP As Guid = Guid.Empty
        Dim gGUIDLinea As Guid = Guid.Empty
        Dim iTipo As enTipologiaMacchina = enTipologiaMacchina.Macchina
        Dim dsMacchina As Datasets.cemfuDataSet = Me.ConsumerDataSource
        Dim bsMacchina As BindingSource = Me.bsOggetto

        ' Assumes bsOggetto has a current DataRowView. The project GUID is taken from the typed
        ' Macchina row found by this form's GUID if it exists, otherwise from the current view
        ' row.
        Dim rowMacchinaView As DataRow = CType(bsMacchina.Current, DataRowView).Row
        Dim rowMacchina As Datasets.cemfuDataSet.MacchinaRow = dsMacchina.Macchina.FindByGUID(Me.GUID)
        If rowMacchina IsNot Nothing Then
            If rowMacchina.IsGUIDP_ProgettoNull = False Then
                gGUIDP = rowMacchina.GUIDP_Progetto
            End If
        ElseIf rowMacchinaView.IsNull("GUIDP_Progetto") = False Then
            gGUIDP = CType(rowMacchinaView("GUIDP_Progetto"), Guid)
        End If

        'Se forza imposta il valore corretto e poi reimposta il titolo.
        If boForza Then
            If gGUIDP = Guid.Empty Then
                iTipo = enTipologiaMacchina.Macchina
            Else
                Dim rowLinea As Datasets.cemfuDataSet.ProgettoLineaViewRow = dsMacchina.ProgettoLineaView.FindByProgettoGUID(gGUIDP)
                If rowLinea IsNot Nothing Then
                    Dim boflLinea As Boolean = False
                    If rowLinea.IsProgettoflLineaNull = False Then boflLinea = rowLinea.ProgettoflLinea
                    If boflLinea Then
                        If rowLinea.IsLineaGUIDNull = False Then
                            gGUIDLinea = rowLinea.LineaGUID
                            iTipo = enTipologiaMacchina.Componente
                        Else
                            iTipo = enTipologiaMacchina.Linea
                        End If
                    Else
                        iTipo = enTipologiaMacchina.Macchina
                    End If
                End If
            End If

            'Affinchè la modifica abbia effetto, il progetto deve essere caricato.
            If rowMacchina IsNot Nothing Then
                Select Case iTipo
                    Case enTipologiaMacchina.Macchina
                        rowMacchina.SetGUIDP_MacchinaNull()
                        rowMacchina.SetflLineaNull()
                    Case enTipologiaMacchina.Linea
                        rowMacchina.GUIDP_Macchina = Me.GUID
                        rowMacchina.flLinea = True
                    Case enTipologiaMacchina.Componente
                        rowMacchina.GUIDP_Macchina = gGUIDLinea
                        rowMacchina.flLinea = False
                End Select
            Else
                Select Case iTipo
                    Case enTipologiaMacchina.Macchina
                        rowMacchinaView.Item("GUIDP_Macchina") = Convert.DBNull
                        rowMacchinaView.Item("flLinea") = Convert.DBNull
                    Case enTipologiaMacchina.Linea
                        rowMacchinaView.Item("GUIDP_Macchina") = rowMacchinaView.Item("GUID")
                        rowMacchinaView.Item("flLinea") = True
                    Case enTipologiaMacchina.Componente
                        rowMacchinaView.Item("GUIDP_Macchina") = gGUIDLinea
                        rowMacchinaView.Item("flLinea") = False
                End Select
            End If
        Else
            ' The unforced path reads flLinea only from the typed Macchina row, so that row must
            ' exist here; a Linea also locks the project grid.
            If rowMacchina.IsflLineaNull Then
                iTipo = enTipologiaMacchina.Macchina
            ElseIf CType(rowMacchina.flLinea, Boolean) Then
                iTipo = enTipologiaMacchina.Linea
                grdProgetto.Enabled = False
            Else
                iTipo = enTipologiaMacchina.Componente
            End If
        End If
        ' ResetCurrentItem makes bound controls reread the columns just written, before Tipologia
        ' refreshes titles and icon.
        bsMacchina.ResetCurrentItem()
        Tipologia = iTipo
    End Sub

    ''' <summary>
    ''' Imposta la tipologia sulla base del progetto senza forzare.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub SetTipologia()
        ' Unforced form: reads the stored flLinea and writes no columns.
        SetTipologia(False)
    End Sub

    ''' <summary>
    ''' Restituisce o imposta un riferimento al GUID del progetto da associare.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property GUIDP_Progetto() As Guid
        Get
            Return Me.gGUIDP_Progetto
        End Get
        Protected Set(ByVal value As Guid)
            Me.gGUIDP_Progetto = value
        End Set
    End Property

    ''' <summary>
    ''' Restituisce o imposta un riferimento al GUID dell' azienda da associare.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property GUIDP_Azienda() As Guid
        Get
            Return Me.gGUIDP_Azienda
        End Get
        Protected Set(ByVal value As Guid)
            Me.gGUIDP_Azienda = value
        End Set
    End Property

#End Region 'Events

#End Region 'Framework.DataObjects.Person implementation

#Region "Methods"
    ''' <summary>
    ''' Effettua il controllo sulle condizioni specifiche per la marcatura CE.
    ''' </summary>
    ''' <returns>True se la procedura è andata a buon fine.</returns>
    ''' <remarks></remarks>
    Protected Function proERRProcessCheck() As Boolean
        ' Runs only while the form is editable; otherwise it returns True. The four checks below
        ' run in sequence, each only if the earlier ones passed, and an exception is logged and
        ' returns True so the save goes on.
        Dim boRetVal As Boolean = True
        Try
            If EnableControls Then
                ' For product type CI "Q.M.", only the first process row whose Tipo starts with DF
                ' is examined, and only when its Check is 0. If Generate returns False no question
                ' is asked and the check passes.
                If (If(Me.bsTipoProdotto.Current Is Nothing, String.Empty, Me.bsTipoProdotto.Current("CI").ToString.Trim) = "Q.M.") AndAlso Me.ProcessoMarcatura IsNot Nothing Then
                    Dim ar As DataRow() = Me.ProcessoMarcatura.Tables(0).Select(" Tipo LIKE 'DF%' ")
                    If ar IsNot Nothing AndAlso ar.Length > 0 Then
                        Dim r As DataRow = ar(0)
                        If r("Check") = 0 Then
                            Dim sTipoProdotto As String = Me.bsTipoProdotto.Current("DS").ToString
                            Dim sCI As String = If(r.IsNull("CI"), String.Empty, r("CI").ToString.Trim)
                            Dim sDS As String = If(r.IsNull("DS"), String.Empty, r("DS").ToString.Trim)
                            Dim sCIDS As String = String.Format("{0} - {1}", sCI, sDS)
                            Me.T1.SelectedTab = Me.P1a
                            If BaseApp.Current.EventMan.Generate(11161, _
                                New String() {sTipoProdotto, sCIDS}) Then
                                Dim mbeRes As enMsgBoxResult = BaseApp.Current.EventMan.Display()
                                ' Yes sets Check to 1 and reports the change through the form's
                                ' usual sequence (sLastParseField, objLastParseValue, then
                                ' OnChangedFieldValue). No goes on unchanged, and any other answer
                                ' stops the save.
                                If mbeRes = enMsgBoxResult.yes Then
                                    r.Item("Check") = 1
                                    Me.sLastParseField = "FT"
                                    Me.objLastParseValue = r
                                    Me.OnChangedFieldValue()
                                ElseIf mbeRes = enMsgBoxResult.no Then
                                    boRetVal = True
                                Else
                                    boRetVal = False
                                End If
                            End If
                        End If
                    End If
                End If

                'Se non viene selezionata la schema VR esce.
                If boRetVal Then
                    If Me.isNew Then
                        ' A new record must have a schema chosen; the save stops after showing
                        ' event 11163.
                        If Me.comGUID_SchemaVR.SelectedIndex = -1 Then
                            boRetVal = False
                            Me.T1.SelectedTab = Me.P1a
                            If BaseApp.Current.EventMan.Generate(11163) Then
                                BaseApp.Current.EventMan.Display()
                            End If
                        End If
                    End If
                End If

                'Se nessun processo di marcatura viene selezionato esce.
                If boRetVal Then
                    If Me.ProcessoMarcatura IsNot Nothing Then
                        ' Counts PER rows whose Check is 1 in absolute value; the filter already
                        ' drops negatives. Checks 0, 2, 0 give zero and trigger the question,
                        ' where only No lets the save go on; checks 0, 1, 2 give one and pass
                        ' silently.
                        Dim ar As DataRow() = Me.ProcessoMarcatura.Tables(0).Select(" Tipo = 'PER' AND Check >= 0 ")
                        If ar IsNot Nothing AndAlso ar.Length > 0 Then
                            'Controlla se ci sono schemi selezionati differenti da "Livello di rischio notevole".
                            Dim iTotCheck As Integer = 0
                            For Each r As DataRow In ar
                                If Math.Abs(r("Check")) = 1 Then iTotCheck += 1
                            Next
                            If iTotCheck = 0 Then
                                Me.T1.SelectedTab = Me.P1a
                                If BaseApp.Current.EventMan.Generate(11162) Then
                                    Dim mbeRes As enMsgBoxResult = BaseApp.Current.EventMan.Display()
                                    If mbeRes = enMsgBoxResult.no Then
                                        boRetVal = True
                                    Else
                                        boRetVal = False
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' New records get a last confirmation through event 11164, and only OK proceeds.
                If boRetVal And Me.isNew Then
                    Me.T1.SelectedTab = Me.P1a
                    If BaseApp.Current.EventMan.Generate(11164) Then
                        Dim mbeRes As enMsgBoxResult = BaseApp.Current.EventMan.Display()
                        If mbeRes = enMsgBoxResult.ok Then
                            boRetVal = True
                        Else
                            boRetVal = False
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            boRetVal = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRetVal
    End Function

    Private Function priLoadNorme() As Boolean
        Dim boRetVal As Boolean = False
        Try
            ' GetNorme fills the Norma and Statistiche tables. The Norma rows loaded here are what
            ' eAfterNewItem, eAfterSync and eChangedFieldValue look up by GUID to set SelectedDir.
            Dim localFactory As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet) = [Factory].Create(Of DataSet)("Norma")
            Using dco As New DataObjectCommand("GetNorme", Nothing, New String() {"Norma", "Statistiche"})
                localFactory.Fill(Me.ConsumerDataSource, dco)
            End Using
            'Aggiorna la lista di transcodifica.
            Me.bsNorma.DataMember = "Norma"
            Me.bsNorma.DataSource = ConsumerDataSource
            ' SYS DESC lists rows with SYS True before user rows, then by type, code and locale.
            Me.bsNorma.Sort = " SYS DESC, Tipo ASC, CI ASC, Localizzazione ASC "

            Me.comGUIDDirettiva.LocaleImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
            Me.comGUIDDirettiva.LocaleColumnName = "Localizzazione"
            Me.comGUIDDirettiva.LocaleCompatibility = "BaseApp"
            Me.comGUIDDirettiva.DisplayMember = "CI"
            Me.comGUIDDirettiva.ValueMember = "GUID"
            Me.comGUIDDirettiva.DataSource = Me.bsNorma
            boRetVal = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRetVal = False
        End Try
        Return boRetVal
    End Function

    Private Function priLoadSchemi() As Boolean
        Dim boRetVal As Boolean = False
        Try
            ' New records sync the hazard collections and fill dicTipoSchemaProcessi along with
            ' the schemas; existing records sync only the schemas, so the dictionary stays
            ' Nothing.
            If Me.isNew Then
                'Sincronizzazione della raccolta/i di pericoli.
                DataObjectFactoryAssistant.Instance(Me.Factory).SyncRiepilogoRaccoltePericoli(Me.ConsumerDataSource)
                'Dizionario dei processi di redazione FT
                Me.dicTipoSchemaProcessi = New Dictionary(Of Guid, DataSet)
                'Sincronizzazione degli schemi per la valutazione dei rischi.
                boRetVal = DataObjectFactoryAssistant.Instance(Me.Factory).SyncSchemi(Me.ConsumerDataSource, Me.dicTipoSchemaProcessi)
            Else
                'Sincronizzazione degli schemi per la valutazione dei rischi.
                boRetVal = DataObjectFactoryAssistant.Instance(Me.Factory).SyncSchemi(Me.ConsumerDataSource)
            End If
            If boRetVal Then
                ' A Nothing result from CreateJoinDataTable counts as failure. Otherwise docFTVR
                ' rows are copied into the flattened table that bsSchema and the schema combo use.
                If Me.cDsHelper.CreateJoinDataTable(DOCFTVR_VIEW, Me.ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS) IsNot Nothing Then
                    Me.cDsHelper.InsertJoinIntoDataTable(Me.ConsumerDataSource.Tables(DOCFTVR_VIEW), Me.ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS)
                    Me.bsSchema.DataMember = DOCFTVR_VIEW
                    Me.bsSchema.DataSource = Me.ConsumerDataSource
                    Me.bsSchema.Sort = " Tipo ASC, CI ASC, Localizzazione ASC "
                    ' Position -1 leaves no schema preselected, which proERRProcessCheck requires
                    ' the user to change for new records.
                    Me.bsSchema.Position = -1
                    'Aggiorna la lista di transcodifica.
                    Me.comGUID_SchemaVR.LocaleImageList = absIconManager.Current.LibraryLocale(enIconSize.Size16x16)
                    Me.comGUID_SchemaVR.LocaleColumnName = "Localizzazione"
                    Me.comGUID_SchemaVR.LocaleCompatibility = "BaseApp"
                    Me.comGUID_SchemaVR.DisplayMember = "CI"
                    Me.comGUID_SchemaVR.ValueMember = "GUID"
                    Me.comGUID_SchemaVR.DataSource = Me.bsSchema
                Else
                    boRetVal = False
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRetVal = False

        Finally
            ' Whatever the cause of failure, the schema combo is disabled so no choice can be made
            ' without schema data.
            If Not boRetVal Then
                Me.comGUID_SchemaVR.Enabled = False
            End If
        End Try
        Return boRetVal
    End Function

    Private Function priLoadLoghi() As Boolean
        Dim boRetVal As Boolean = False
        Try
            Me.grdLogo.ColumnCheckVisible = False
            Me.grdLogo.ColumnRadioVisible = True
            ' Rows are 64 pixels high, matching the 128 by 64 preview that priEditOggetto stores
            ' in Anteprima.
            Me.grdLogo.RowHeight = 64
            ' Data is fetched only when the saved layout loads; otherwise the method returns False
            ' without touching fraBLOB.
            If Me.grdLogo.LoadLayout("AZI.PRO.LOG") Then
                Dim dcoPrData As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = Me.Factory.Create(Of System.Data.DataSet)("fraBLOB")
                Using dcoCommand As New Jallavik.DataObjects.Library.DataObjectCommand("FillByLogo", Me.cStandards, New String() {"fraBLOB"})
                    dcoPrData.Execute(Me.ConsumerDataSource, dcoCommand)
                End Using
                Me.grdLogo.SetDataSource(Me.ConsumerDataSource, "fraBLOB")
                boRetVal = True
            End If
        Catch ex As Exception
            boRetVal = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRetVal
    End Function

    Private Function priLoadProgetti() As Boolean
        Dim boRetVal As Boolean = False
        Try
            Me.grdProgetto.ColumnCheckVisible = False
            Me.grdProgetto.ColumnRadioVisible = True
            Me.grdProgetto.ColumnIconVisible = True
            ' Inizializzazione della griglia progetti.
            If Me.grdProgetto.LoadLayout("MAC.PRO.PRJ", True) Then
                Dim dcoPrData As Jallavik.DataObjects.Library.Interfaces.IDataObject(Of System.Data.DataSet) = Me.Factory.Create(Of System.Data.DataSet)(Me.DataMemberTable)
                ' GetProgetti also fills ProgettoLineaView, which SetTipologia reads to decide
                ' between line and component. The returned DataView, when present, feeds the grid
                ' directly.
                Dim ccParam As New Jallavik.DataObjects.Library.DataObjectCommand("GetProgetti", Nothing, New String() {"Progetto", "ProgettoLineaView", "Statistiche"})
                dcoPrData.Execute(Me.ConsumerDataSource, ccParam)
                If ccParam.ReturnValue IsNot Nothing Then
                    Me.grdProgetto.SetDataSource(CType(ccParam.ReturnValue, DataView), String.Empty)
                End If
            End If
            ' True whenever no exception occurs, even when the layout did not load and the grid
            ' has no data.
            boRetVal = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRetVal = False
        End Try
        Return boRetVal
    End Function

    Private Sub priViewIcon()
        If Me.comStato.SelectedValue IsNot Nothing Then
            ' The image key is a typology prefix plus the upper-cased state CI: Ma1 for a line,
            ' Ma2 for a component and Ma0 otherwise, so state "abc" on a line looks up "Ma1ABC".
            ' If the key is not found, the previous icon stays.
            Dim sCI As String = Me.comStato.SelectedValue.ToString.ToUpperInvariant
            Dim iImg As Image = Nothing
            Select Case Tipologia
                Case enTipologiaMacchina.Linea
                    iImg = absIconManager.Current.Library(enIconSize.Size32x32).Images("Ma1" & sCI)
                Case enTipologiaMacchina.Componente
                    iImg = absIconManager.Current.Library(enIconSize.Size32x32).Images("Ma2" & sCI)
                Case Else
                    iImg = absIconManager.Current.Library(enIconSize.Size32x32).Images("Ma0" & sCI)
            End Select
            If iImg IsNot Nothing Then Me.picIco.BackgroundImage = iImg
        End If
    End Sub

    Private Sub priViewTabHeader()
        priViewTabHeader(Me.T1.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Builds the help text for a tab index. Index 2 also reapplies the checkbox enabling and
    ''' recomputes the procedure text, and unknown indexes show only the first line.
    ''' </summary>
    Private Sub priViewTabHeader(ByVal iIndice As Integer)
        Dim sDS As String = GetTipologiaDS.ToLower
        Dim sbAppo As New StringBuilder(BaseApp.GetStringFormat("Proprietà della {0}", sDS))
        sbAppo.AppendLine()
        Select Case iIndice
            Case 0 'Scheda generale.
                sbAppo.AppendFormat(BaseApp.GetString("Scheda ""Generale"": raccoglie i dati principali della {0} (modello, numero di matricola, revisione, eccetera)."), sDS)
            Case 1 'Processo di Marcatura CE.
                sbAppo.Append(BaseApp.GetString("Scheda ""Processo di Marcatura CE"": determina il metodo di valutazione dei rischi e il processo di Marcatura CE da seguire."))
            Case 2 'Procedura di certificazione.
                sbAppo.AppendFormat(BaseApp.GetString("Scheda ""Procedura di certificazione"": imposta il tipo di procedura di certificazione da seguire per la {0}."), sDS)
                Me.grdAllegatoIV.Enabled = Me.cheflAllegatoIV.Checked And EnableControls
                Me.cheflNormeA.Enabled = Me.cheflAllegatoIV.Checked And EnableControls
                priViewProcedura()
            Case 3 'Immagine.
                sbAppo.Append(BaseApp.GetString("Scheda ""Immagine"": permette di cambiare o aggiungere un'immagine personalizzata."))
            Case 4 'Progetto di appartenenza
                sbAppo.AppendFormat(BaseApp.GetString("Scheda ""Progetto di appartenenza"": permette di specificare a quale progetto appartiene la {0}."), sDS)
            Case 5 'Statistiche.
                sbAppo.Append(BaseApp.GetString("Scheda ""Statistiche"": varie statistiche di utilizzo."))
            Case Else
        End Select
        Me.labJunk.Text = sbAppo.ToString
    End Sub

    Private Function priViewTabGenerale() As Boolean
        Dim boRetVal As Boolean = False
        Try
            Dim gID As Guid = If(Me.SelectedDir Is Nothing, Guid.Empty, Me.SelectedDir.GUID)
            ' The locale comes from the directive's Localizzazione, or from the application locale
            ' when there is no directive or the column is null, and falls back to "IT" if empty.
            Dim sCI As String = If(Me.SelectedDir Is Nothing, BaseApp.Localisation.ToUpperInvariant, If(Me.SelectedDir.IsLocalizzazioneNull, BaseApp.Localisation.ToUpperInvariant, Me.SelectedDir.Localizzazione.ToUpperInvariant))
            If String.IsNullOrEmpty(sCI) Then sCI = "IT"
            ' An empty GUID or the "98/37/CE" key uses the MacchinaTipo list with the combo
            ' locked. The two 2006/42 keys use the same list but editable. Any other directive
            ' switches to MacchinaTipoRegMac2023 and applies the REGMAC window strings.
            Select Case gID
                Case Guid.Empty, BaseApp.Current.GlobalGUID("98/37/CE") 'Direttiva 98/37/CE
                    'Aggiorna il campo sullo stato della macchina.
                    Me.bsTipoProdotto.DataSource = BaseApp.Current.LocaleDataSet
                    Me.bsTipoProdotto.DataMember = "MacchinaTipo"
                    Me.comTipoProdotto.DisplayMember = "DS"
                    ' ValueMember is DS, so the stored product type is the description text
                    ' itself.
                    Me.comTipoProdotto.ValueMember = "DS"
                    Me.comTipoProdotto.DataSource = Me.bsTipoProdotto
                    Me.comTipoProdotto.Enabled = False

                Case BaseApp.Current.GlobalGUID("2006/42/CE"), BaseApp.Current.GlobalGUID("2006/42/EC") '(Direttiva europea)
                    'Aggiorna il campo sullo stato della macchina.
                    Me.bsTipoProdotto.DataSource = BaseApp.Current.LocaleDataSet
                    Me.bsTipoProdotto.DataMember = "MacchinaTipo"
                    Me.comTipoProdotto.DisplayMember = "DS"
                    Me.comTipoProdotto.ValueMember = "DS"
                    Me.comTipoProdotto.DataSource = Me.bsTipoProdotto
                    Me.comTipoProdotto.Enabled = Me.EnableControls

                Case Else
                    'Aggiorna il campo sullo stato della macchina.
                    Me.bsTipoProdotto.DataSource = BaseApp.Current.LocaleDataSet
                    Me.bsTipoProdotto.DataMember = "MacchinaTipoRegMac2023"
                    Me.comTipoProdotto.DisplayMember = "DS"
                    Me.comTipoProdotto.ValueMember = "DS"
                    Me.comTipoProdotto.DataSource = Me.bsTipoProdotto
                    Me.comTipoProdotto.Enabled = Me.EnableControls

                    'Personalizza i valori.
                    BaseApp.Current.LoadWindowsPropertyValues("MacchinaStrings", " Filter = 'MACCHINA.PRO.REGMAC' ", " ID ASC ", Me.Controls)
            End Select

            'Aggiorna la lista di transcodifica.
            Me.comLocale.Filter = " flEnabled = True "
            Me.comLocale.Sort = " OrderEU ASC "
            Me.comLocale.Compatibility = "BaseApp"
            Me.comLocale.ShowDSExtendedValue = True
            If Me.comLocale.Init Then
                Me.comLocale.SelectedLocaleCI = If(String.IsNullOrEmpty(sCI), "IT", sCI)
            End If
            boRetVal = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Me.comTipoProdotto.Enabled = False
            boRetVal = False
        Finally
            ' The locale combo is disabled in every outcome; it only displays the locale.
            Me.comLocale.Enabled = False
        End Try

        Return boRetVal
    End Function

    Private Function priViewTabProcessoMarcaturaCE() As Boolean
        Dim boRetVal As Boolean = False
        Try
            Dim gGUIDDir As Guid = If(Me.SelectedDir Is Nothing, Guid.Empty, Me.SelectedDir.GUID)
            If Me.isNew Then
                ' New records list only schemas in state TER of type SC1 or SC2 for this
                ' directive, and load that directive's default process from the dictionary.
                Me.bsSchema.Filter = String.Format(" Stato = 'TER' AND ( Tipo = 'SC1' OR Tipo = 'SC2' ) AND GUID_Norma = '{0}' ", gGUIDDir.ToString)
                Me.ProcessoMarcatura = TipoSchemaProcessi(gGUIDDir)
                Me.comGUID_SchemaVR.SelectedIndex = -1
                Me.IsProcessoMarcaturaModi = True
                ' An empty schema list means the directive has no supported schema; the tree and
                ' the label say so.
                If Me.bsSchema.Count = 0 Then
                    Me.uProcesso.EmptyMessagePicture = _
                        absIconManager.Current.GetSingleResourceImage("StatoDEL", enIconSize.Size64x64)
                    Me.uProcesso.EmptyMessage = BaseApp.GetString("Direttiva non supportata")
                    Me.labGUID_SchemaVR_isNew.Text = _
                        BaseApp.GetStringFormat("Seleziona una Direttiva Macchine supportata da questa versione di {0}", BaseApp.Current.PublicName)
                End If
                ' Attached after the selection reset above, so the reset does not run this handler
                ' on the first pass.
                If EnableControls Then AddHandler Me.comGUID_SchemaVR.SelectedIndexChanged, AddressOf comGUID_SchemaVR_SelectedIndexChanged
            Else
                Me.labGUID_SchemaVR_isNew.Visible = False
                ' Existing records list every schema of the directive, and the cue text labels the
                ' locked combo.
                Me.bsSchema.Filter = String.Format(" GUID_Norma = '{0}' ", gGUIDDir.ToString)
                Dim sMessage As String = BaseApp.GetString("VR RESS/Norme")
                'Hack multi-so compability
                If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comGUID_SchemaVR, sMessage) Then
                    Me.cuscomGUID_SchemaVR = New ucCustomPaintTextBox(Me.comGUID_SchemaVR)
                    Me.cuscomGUID_SchemaVR.FakeText = sMessage
                End If
            End If
            boRetVal = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRetVal = False
        End Try
        Return boRetVal
    End Function

    Private Function priViewTabProceduraCertificazione() As Boolean
        Dim boRetVal As Boolean = False
        Try
            Dim sField As String = String.Empty
            Dim sLayoutName As String = String.Empty
            Dim boDefault As Boolean = False
            Dim gGUIDDir As Guid = If(Me.SelectedDir Is Nothing, Guid.Empty, Me.SelectedDir.GUID)
            Me.grdAllegatoIV.ColumnCheckVisible = False
            Me.grdAllegatoIV.ColumnRadioVisible = True
            Me.grdAllegatoIV.ColumnIconVisible = False
            ' Each directive selects a LocaleDataSet table and a grid layout: 98/37 or empty uses
            ' MacchinaAllegatoIV01, 2006/42 uses MacchinaAllegatoIV02, and others use
            ' MacchinaAllegatoIV03 and hide the NormeA checkbox.
            Select Case gGUIDDir
                Case Guid.Empty, BaseApp.Current.GlobalGUID("98/37/CE") 'Direttiva 98/37/CE
                    sField = "MacchinaAllegatoIV01"
                    sLayoutName = "MAC.PRO.AIV"
                    boDefault = True
                    Me.cheflAllegatoIV.Text = BaseApp.GetString("La macchina rientra in Allegato IV")
                    Me.labflAllegatoIV.Text = BaseApp.GetString("Tipi di macchine e componenti di sicurezza per i quali occorre applicare la procedura di cui all'articolo 4, comma 1, lettere b) e c) del DPR 459/96.")
                Case BaseApp.Current.GlobalGUID("2006/42/CE"), BaseApp.Current.GlobalGUID("2006/42/EC") '(Direttiva europea)
                    sField = "MacchinaAllegatoIV02"
                    sLayoutName = "MAC.PRO.AIV.2"
                    Me.cheflAllegatoIV.Text = BaseApp.GetString("La macchina rientra in Allegato IV")
                    Me.labflAllegatoIV.Text = BaseApp.GetString("Categorie di macchine per le quali va applicata una delle procedure di cui all'articolo 12, paragrafi 3 e 4:")
                Case Else
                    ' Removing before adding keeps a single subscription however often the
                    ' directive is reselected; only this branch reacts to grid selection.
                    RemoveHandler grdAllegatoIV.SelectedIndexChanged, AddressOf grdAllegatoIV_SelectedIndexChanged
                    sField = "MacchinaAllegatoIV03"
                    sLayoutName = "MAC.PRO.AIV"
                    boDefault = True
                    Me.cheflAllegatoIV.Text = BaseApp.GetString("La macchina rientra in Allegato I")
                    Me.labflAllegatoIV.Text = BaseApp.GetString("Categorie di macchine o prodotti correlati per le quali va applicata una delle procedure di cui all'articolo 25, paragrafi 2 e 3:")
                    Me.cheflNormeA.Visible = False
                    'Aggiunge le handler della griglia per la selezione.
                    AddHandler grdAllegatoIV.SelectedIndexChanged, AddressOf grdAllegatoIV_SelectedIndexChanged
            End Select

            'Inizializza il layout e l'origine dati.
            If Me.grdAllegatoIV.LoadLayout(sLayoutName, boDefault) Then
                ' The procedure text is rebuilt after the layout loads but before the new data
                ' source is set.
                priViewProcedura()
                Me.grdAllegatoIV.SetDataSource(BaseApp.Current.LocaleDataSet, sField)
            End If

            boRetVal = True
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            boRetVal = False
        End Try
        Return boRetVal
    End Function

    ''' <summary>
    ''' boDefaultValue is True, so Case boDefaultValue means checked and Case Not boDefaultValue
    ''' means unchecked. Any exception leaves the procedure text empty.
    ''' </summary>
    Private Sub priViewProcedura()
        Dim boDefaultValue As Boolean = True
        Dim rResult As StringBuilder = Nothing
        Try
            'Procedura.
            Dim boAllegatoIV As Boolean = Me.cheflAllegatoIV.Checked
            Dim boNormeA As Boolean = Me.cheflNormeA.Checked
            Dim gGUIDDir As Guid = If(Me.SelectedDir Is Nothing, Guid.Empty, Me.SelectedDir.GUID)
            Select Case gGUIDDir
                ' For 98/37 or no directive: Allegato IV and NormeA both checked gives the
                ' notified body; Allegato IV alone gives the Annex VI examination; Allegato IV
                ' unchecked gives self-certification whatever NormeA is.
                Case Guid.Empty, BaseApp.Current.GlobalGUID("98/37/CE") 'Direttiva 98/37/CE
                    Select Case boAllegatoIV
                        Case True
                            Select Case boAllegatoIV
                                Case boDefaultValue
                                    Select Case boNormeA
                                        Case boDefaultValue
                                            rResult = New StringBuilder(BaseApp.GetString("Organismo notificato"))
                                        Case Not boDefaultValue
                                    End Select
                                Case Not boDefaultValue
                            End Select
                            Select Case boNormeA
                                Case boDefaultValue
                                Case Not boDefaultValue
                                    rResult = New StringBuilder(BaseApp.GetString("Esame per la certificazione Allegato VI"))
                            End Select
                        Case Not boDefaultValue
                            Select Case boNormeA
                                Case boDefaultValue
                                    rResult = New StringBuilder(BaseApp.GetString("Autocertificazione"))
                                Case Not boDefaultValue
                                    rResult = New StringBuilder(BaseApp.GetString("Autocertificazione"))
                            End Select
                    End Select
                ' For 2006/42: both checked lists Annexes VIII, IX and X as three numbered lines;
                ' Allegato IV alone lists IX and X; Allegato IV unchecked lists only VIII.
                Case BaseApp.Current.GlobalGUID("2006/42/CE"), BaseApp.Current.GlobalGUID("2006/42/EC") '(Direttiva europea)
                    Select Case boAllegatoIV
                        Case True
                            Select Case boAllegatoIV
                                Case boDefaultValue
                                    Select Case boNormeA
                                        Case boDefaultValue
                                            rResult = New StringBuilder("1. ")
                                            rResult.AppendLine(BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                                            rResult.Append("2. ")
                                            rResult.AppendLine(BaseApp.GetString("Esame per la certificazione CE del tipo di cui all'All. IX."))
                                            rResult.Append("3. ")
                                            rResult.Append(BaseApp.GetString("Garanzia qualità totale di cui all'All. X."))
                                        Case Not boDefaultValue
                                            rResult = New StringBuilder("1. ")
                                            rResult.AppendLine(BaseApp.GetString("Esame per la certificazione CE del tipo di cui all'All. IX."))
                                            rResult.Append("2. ")
                                            rResult.Append(BaseApp.GetString("Garanzia qualità totale di cui all'All. X."))
                                    End Select
                                Case Not boDefaultValue
                            End Select
                        Case Not boDefaultValue
                            Select Case boNormeA
                                Case boDefaultValue
                                    rResult = New StringBuilder("1. ")
                                    rResult.Append(BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                                Case Not boDefaultValue
                                    rResult = New StringBuilder("1. ")
                                    rResult.Append(BaseApp.GetString("Controllo interno della fabbricazione della macchina di cui all'All. VIII."))
                            End Select
                    End Select
                ' For other directives with the box checked, the text depends on the selected grid
                ' row. A Tipo containing " A", such as "Parte A", starts with module B+C;
                ' otherwise it starts with modules A then B+C. Both then add H and G, and with no
                ' row selected the user is asked to pick one. Unchecked gives module A only.
                Case Else
                    Select Case boAllegatoIV
                        Case boDefaultValue
                            'Trova l'elemento scelto.
                            Dim rSelected As DataRow = Me.grdAllegatoIV.ObjectToDataRow
                            If rSelected IsNot Nothing Then
                                Dim sAllegato As String = If(rSelected.IsNull("Tipo"), String.Empty, rSelected("Tipo").ToString)
                                If sAllegato.Contains(" A") Then
                                    rResult = New StringBuilder("- ")
                                    rResult.AppendLine(BaseApp.GetString("Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII."))
                                Else
                                    rResult = New StringBuilder("- ")
                                    rResult.AppendLine(BaseApp.GetString("Controllo interno produzione (modulo A) allegato VI."))
                                    rResult.Append("- ")
                                    rResult.AppendLine(BaseApp.GetString("Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII."))
                                End If
                                rResult.Append("- ")
                                rResult.AppendLine(BaseApp.GetString("Garanzia qualità totale (modulo H) allegato IX."))
                                rResult.Append("- ")
                                rResult.Append(BaseApp.GetString("Verifica di un unico prodotto (modulo G) di cui all'allegato X."))
                            Else
                                rResult = New StringBuilder(BaseApp.GetString("Seleziona un elemento dall'elenco."))
                            End If
                        Case Not boDefaultValue
                            rResult = New StringBuilder("- ")
                            rResult.Append(BaseApp.GetString("Controllo interno produzione (modulo A) allegato VI."))
                    End Select
            End Select
        Catch ex As Exception
            rResult = Nothing

        Finally
            If rResult Is Nothing Then
                Me.txtProceduraDS.Text = String.Empty
            Else
                Me.txtProceduraDS.Text = rResult.ToString
            End If
        End Try
    End Sub

#Region "Goup - ExtendedFields"
    ''' <summary>
    ''' Mostra in una finestra MsgBox i tips dello schema.
    ''' </summary>
    ''' <param name="gGUIDSchemaVR">ID dello schema da utilizzare.</param>
    ''' <remarks></remarks>
    Private Sub priShowToolTipFields(ByVal gGUIDSchemaVR As Guid)
        Try
            Dim sRetVal As String = String.Empty
            ' The HTML is fetched under a wait cursor and shown in a modal dialog only when it is
            ' not empty; errors are logged and nothing is shown.
            Using wc As New clWaitCursor
                sRetVal = DataObjectFactoryAssistant.Instance(Me.Factory).GetSchemaToolTip(Me.InternalDataSource, gGUIDSchemaVR)
            End Using
            If Not String.IsNullOrEmpty(sRetVal) Then
                Dim msg As New frmMsgBoxExtraInfoHtml
                msg.BaseStylesheet = absPreviewHTML(Of DataRow).DefaultStyleSheet
                msg.Info = sRetVal
                msg.ShowDialog(Me)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub


#End Region

#Region "Goup - Log"

    Private Sub priEditOggetto()
        'Visualizza il dialog.
        Me.diaOpen.FileName = String.Empty
        If Me.diaOpen.ShowDialog() = DialogResult.OK Then
            'Estrae le informazioni.
            Dim sFilename As String = Me.diaOpen.FileName
            If Not String.IsNullOrEmpty(sFilename) Then
                ' OpenFileDialog.FilterIndex is 1-based, so subtracting one gives the position in
                ' cStandards.
                Dim iIndex As Integer = Me.diaOpen.FilterIndex - 1
                Dim cImgS As clImageStandard = Me.cStandards(iIndex)

                Dim imBase As Image = Nothing
                Try
                    imBase = Image.FromFile(sFilename)
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
                ' Using accepts a Nothing image and then skips Dispose, so a failed load simply
                ' adds nothing.
                Using imBase
                If imBase IsNot Nothing Then
                    ' Portrait images are turned 90 degrees so that the width is always at least
                    ' the height before resizing.
                    If imBase.Height > imBase.Width Then
                        imBase.RotateFlip(RotateFlipType.Rotate90FlipNone)
                    End If
                    'Recupera il contenuto del dataset interno.
                    Dim cDs As Datasets.cemfuDataSet = Me.ConsumerDataSource

                    'Crea il nuovo oggetto blob.
                    Dim iWidth As Integer = CInt((imBase.Height * cImgS.Width) / cImgS.Height)
                    Dim imResizified As Image = Me.Blob.ResizeFixedSize(imBase, iWidth, imBase.Height, Color.White)
                    Dim imPreview As Image = Me.Blob.ResizeFixedSize(imBase, 128, 64, Color.White)

                    'Converte le immagini in array di byte e inserisce i dati nel dataset.
                    Dim rowFT As Datasets.cemfuDataSet.fraBLOBRow = cDs.fraBLOB.NewfraBLOBRow
                    ' The logo is linked to the first Macchina row, if any; that row's FullName
                    ' also names the image, otherwise the form's CI does.
                    Dim rowMacchinaParent As Datasets.cemfuDataSet.MacchinaRow = If(cDs.Macchina.Rows.Count > 0, cDs.Macchina(0), Nothing)
                    rowFT.GUID = Guid.NewGuid
                    rowFT.SYS = False
                    rowFT.Tipo = cImgS.Type
                    rowFT.Note = Me.priGetFileInfoXML(sFilename)
                    rowFT.Oggetto = Me.Blob.ConvertToByte(imResizified, System.Drawing.Imaging.ImageFormat.Jpeg)
                    ' LastCRC32 is read right after the full-size image is converted, before the
                    ' preview is converted.
                    rowFT.CI = Me.Blob.LastCRC32
                    If rowMacchinaParent IsNot Nothing Then
                        rowFT.DS = String.Format(BaseApp.GetString("Immagine macchina '{0}' in formato {1}"), rowMacchinaParent.FullName, cImgS.ToString)
                    Else
                        rowFT.DS = String.Format(BaseApp.GetString("Immagine macchina '{0}' in formato {1}"), Me.CI, cImgS.ToString)
                    End If
                    rowFT.Anteprima = Me.Blob.ConvertToByte(imPreview, System.Drawing.Imaging.ImageFormat.Jpeg)
                    imPreview.Dispose()
                    imResizified.Dispose()
                    ' The new row is saved together with the machine because eUpdate adds fraBLOB
                    ' as a child table; the machine's GUIDF_fraBlob then points to it.
                    cDs.fraBLOB.AddfraBLOBRow(rowFT)
                    If rowMacchinaParent IsNot Nothing Then rowMacchinaParent.GUIDF_fraBlob = rowFT.GUID

                    'Seleziona la riga appena aggiunta.
                    Me.grdLogo.Find(rowFT.GUID, False)
                    Me.grdLogo.EnsureVisible(Me.grdLogo.SelectedIndex)
                End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the file statistics serialized as text for the Note column, or an empty string if
    ''' reading the file information fails.
    ''' </summary>
    Private Function priGetFileInfoXML(ByVal sNomeFile As String) As String
        Dim sRetVal As String = String.Empty
        Try
            Me.Blob.FileStats.SetFileInfo(sNomeFile)
            sRetVal = Me.Blob.FileStats.WriteString
        Catch ex As Exception
            sRetVal = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return sRetVal
    End Function

    Private Sub priDelLogo()
        Try
            Dim cDs As Datasets.cemfuDataSet = Me.ConsumerDataSource
            Dim rowFT As Datasets.cemfuDataSet.fraBLOBRow = cDs.fraBLOB.FindByGUID(Me.grdLogo.SelectedGUID)

            If rowFT IsNot Nothing Then
                Dim sDS As String = BaseApp.GetString("<senzanome>")
                Dim mbeRetVal As enMsgBoxResult = enMsgBoxResult.no
                If rowFT.IsDSNull = False Then sDS = rowFT.DS
                ' System and user objects ask for confirmation through different events, and only
                ' a Yes answer deletes.
                If rowFT.IsSYSNull = False AndAlso rowFT.SYS Then
                    ' Oggetto di sistema.
                    BaseApp.Current.EventMan.Generate(11674, _
                             New String() {sDS})
                    mbeRetVal = BaseApp.Current.EventMan.Display()
                Else
                    ' Oggetto utente.
                    BaseApp.Current.EventMan.Generate(11673, _
                             New String() {sDS})
                    mbeRetVal = BaseApp.Current.EventMan.Display()
                End If
                If mbeRetVal = enMsgBoxResult.yes Then
                    ' DataRow.Delete removes a row that was only added and marks a loaded row as
                    ' deleted, to be removed when the child table is saved.
                    CType(rowFT, DataRow).Delete()
                    Me.grdLogo.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#End Region 'Methods

#Region "Handlers"

    ''' <summary>
    ''' Each loader logs its own failure and returns False, and the results are ignored, so a failed
    ''' load does not stop the ones after it.
    ''' </summary>
    Private Sub frmProMacchina_eInitExternal(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eInitExternal
        'Carica le norme.
        Me.priLoadNorme()

        'Carica gli schemi delle valutazioni.
        Me.priLoadSchemi()

        'Carica i loghi.
        Me.priLoadLoghi()

        'Carica i progetti.
        Me.priLoadProgetti()
    End Sub

    ''' <summary>
    ''' A project passed through ExtraParameters is written into the new row and the typology is
    ''' forced, which also writes the line columns. The directive defaults to the global "Direttiva"
    ''' GUID, and setting SelectedDir rebuilds the tabs. With CountMacchina at 4, iNewTot becomes 5.
    ''' </summary>
    Private Sub frmProMacchina_eAfterNewItem(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterNewItem
        Dim dsMain As Datasets.cemfuDataSet = Me.ConsumerDataSource
        Dim gDir As Guid = BaseApp.Current.GlobalGUID("Direttiva")
        'Inizializza.
        If Me.GUIDP_Progetto <> Guid.Empty Then
            e.RowNew.Item("GUIDP_Progetto") = Me.GUIDP_Progetto
            Me.SetTipologia(True)
        End If
        e.RowNew.Item("Anno") = Year(Now)
        e.RowNew.Item("GUIDDirettiva") = gDir
        Me.SelectedDir = dsMain.Norma.FindByGUID(gDir)
        If BaseApp.Current.GlobalObject("CountMacchina") IsNot Nothing Then
            Me.iNewTot = CInt(BaseApp.Current.GlobalObject("CountMacchina")) + 1
        Else
            Me.iNewTot = 1
        End If
    End Sub

    Private Sub frmProMacchina_eAfterSync(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        Dim dsMain As Datasets.cemfuDataSet = Me.ConsumerDataSource
        ' A null directive is treated as 98/37/CE. The stored product type is shown as a hint on
        ' the combo for every other directive.
        Dim gDir As Guid = If(e.RowNew.IsNull("GUIDDirettiva"), BaseApp.Current.GlobalGUID("98/37/CE"), CType(e.RowNew.Item("GUIDDirettiva"), Guid))
        Me.SetTipologia()
        Me.SelectedDir = dsMain.Norma.FindByGUID(gDir)
        If gDir <> BaseApp.Current.GlobalGUID("98/37/CE") AndAlso e.RowNew.IsNull("TipoProdotto") = False Then
            Dim sDS As String = e.RowNew.Item("TipoProdotto").ToString
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(Me.comTipoProdotto, sDS) Then
                Me.cuscomTipoProdotto = New ucCustomPaintTextBox(Me.comTipoProdotto)
                Me.cuscomTipoProdotto.ShadowText = sDS
            End If
        End If
        Dim dsProcesso As System.Data.DataSet = DataObjectFactoryAssistant.Instance(Me.Factory).SyncMacchinaProcessoMarcatura(dsMain, Me.GUID)
        If dsProcesso IsNot Nothing Then
            ' AcceptChanges marks the freshly loaded process as clean, so IsProcessoMarcaturaModi
            ' reports no change until the user edits it.
            dsProcesso.AcceptChanges()
            Me.ProcessoMarcatura = dsProcesso
        End If
        If Me.grdLogo.SelectedIndex >= 0 Then
            Me.grdLogo.EnsureVisible(Me.grdLogo.SelectedIndex)
        End If
    End Sub

    Private Sub frmProMacchina_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeUpdate
        ' The process checks run first and may set Check values. A changed process is then saved
        ' before the main row, and a failed save cancels the whole update.
        e.Cancel = Not Me.proERRProcessCheck
        If Me.IsProcessoMarcaturaModi And Not e.Cancel Then
            Dim dsMain As Datasets.cemfuDataSet = Me.ConsumerDataSource
            If Not DataObjectFactoryAssistant.Instance(Me.Factory).SaveMacchinaProcessoMarcatura(dsMain, Me.GUID, Me.ProcessoMarcatura) Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub frmProMacchina_eUpdate(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        ' Makes logo rows added or deleted in fraBLOB part of the same update as the machine.
        e.Command.ChildTables.Add("fraBLOB")
    End Sub

    Private Sub frmProMacchina_eAfterUpdate(ByVal sender As System.Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs) Handles Me.eAfterUpdate
        'Apre una schermata di caricamento.
        If Me.IsProcessoMarcaturaModi Then
            ' The default technical file is generated only after a successful main save and only
            ' when the process changed. On success the process is marked clean, and the wait
            ' window is closed in both outcomes.
            frmLoadingWaitWin.ShowWaitWin()
            Dim dsMain As Datasets.cemfuDataSet = Me.ConsumerDataSource
            If Not DataObjectFactoryAssistant.Instance(Me.Factory).GenerateDefaultFT(dsMain, Me.GUID, Me.ProcessoMarcatura) Then
                e.Cancel = True
            Else
                Me.ProcessoMarcatura.AcceptChanges()
                Me.IsProcessoMarcaturaModi = False
            End If
            frmLoadingWaitWin.CloseForm()
        End If

        ' Config_1 and Config_2 users are granted Tutto on the saved record, so they keep edit
        ' rights on it.
        If clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Then
            If AutorizzazioneUtente IsNot Nothing Then
                AutorizzazioneUtente.ValorePerGUID(Me.GUID) = enValoreAutorizzazione.Tutto
            End If
        End If
        If Me.iNewTot > 0 Then BaseApp.Current.GlobalObject("CountMacchina") = Me.iNewTot
    End Sub

    Private Sub frmProMacchina_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs) Handles Me.eValidateFieldValue
        ' Field names are compared upper-cased. CI, Stato, Tipo and GUIDP_Progetto must never be
        ' empty or blank, while GUID_SchemaVR is required only for new records.
        Select Case e.Field.ToUpperInvariant
            Case "CI", "STATO", "TIPO", "GUIDP_PROGETTO"
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), DataMemberTable, e.Field, enFieldErrorType.NullValue)
            Case "GUID_SCHEMAVR"
                If Me.isNew Then
                    e.ErrorMessage = BaseApp.Current.EventMan.ValidateField(e.Value Is Nothing OrElse String.IsNullOrEmpty(e.Value.ToString.Trim), DataMemberTable, e.Field, enFieldErrorType.NullValue)
                Else
                    e.ErrorMessage = String.Empty
                End If
        End Select
    End Sub

#Region "GUI handlers"

    ''' <summary>
    ''' If the GUID is not in Norma, SelectedDir becomes Nothing, and the tab builders then treat it
    ''' like an empty GUID, taking the 98/37/CE branch.
    ''' </summary>
    Private Sub frmProMacchina_eChangedFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs) Handles Me.eChangedFieldValue
        ' The directive the user chooses gives the schemas, the CE-marking process and the technical file.
        If e.Field.ToUpperInvariant = "GUIDDIRETTIVA" AndAlso TypeOf e.Value Is Guid Then Me.SelectedDir = CType(Me.ConsumerDataSource, Datasets.cemfuDataSet).Norma.FindByGUID(CType(e.Value, Guid))
    End Sub

    Private Sub T1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles T1.SelectedIndexChanged
        ' Rebuilds the help text for the newly selected tab.
        priViewTabHeader()
    End Sub

    Private Sub cheflAllegatoIV_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheflAllegatoIV.CheckedChanged
        ' Uses the same rule as tab index 2 in priViewTabHeader: the list and the NormeA box are
        ' usable only when the Allegato box is checked and the form is editable.
        Me.grdAllegatoIV.Enabled = Me.cheflAllegatoIV.Checked And EnableControls
        Me.cheflNormeA.Enabled = Me.cheflAllegatoIV.Checked And EnableControls
    End Sub
    Private Sub cheflAllegatoIV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheflAllegatoIV.Click
        ' The text is rebuilt on Click, which a data-bound change of Checked does not raise.
        priViewProcedura()
    End Sub

    ''' <summary>
    ''' Attached only for directives other than 98/37 and 2006/42, whose procedure text depends on
    ''' the selected row.
    ''' </summary>
    Private Sub grdAllegatoIV_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        priViewProcedura()
    End Sub

    Private Sub cheflNormeA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheflNormeA.Click
        priViewProcedura()
    End Sub
    Private Sub comStato_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comStato.SelectedIndexChanged
        ' Each state change updates the form icon for the current typology.
        priViewIcon()
    End Sub

    Private Sub lnkSchemaVRHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSchemaVRHelp.LinkClicked
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me.P1a))
    End Sub

    Private Sub buInfoCampi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buInfoCampi.Click
        ' Tips are shown only when a schema GUID is actually selected.
        If Me.comGUID_SchemaVR.SelectedValue IsNot Nothing AndAlso TypeOf Me.comGUID_SchemaVR.SelectedValue Is Guid Then
            Dim gGUIDSchemaVR As Guid = CType(Me.comGUID_SchemaVR.SelectedValue, Guid)
            priShowToolTipFields(gGUIDSchemaVR)
        End If
    End Sub

    Private Sub comGUID_SchemaVR_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A chosen schema loads its process from the dictionary by schema GUID. Clearing the
        ' choice falls back to the directive's process, or to the global "Direttiva" GUID when
        ' there is none, and both cases mark the process as changed.
        If Me.comGUID_SchemaVR.SelectedValue IsNot Nothing AndAlso TypeOf Me.comGUID_SchemaVR.SelectedValue Is Guid Then
            Dim gGUIDSchemaVR As Guid = CType(Me.comGUID_SchemaVR.SelectedValue, Guid)
            Me.ProcessoMarcatura = Me.TipoSchemaProcessi(gGUIDSchemaVR)
            Me.IsProcessoMarcaturaModi = True
            Me.buInfoCampi.Enabled = True
            Me.labGUID_SchemaVR_isNew.Visible = False
        Else
            Dim gGUIDDir As Guid = If(Me.SelectedDir Is Nothing, BaseApp.Current.GlobalGUID("Direttiva"), Me.SelectedDir.GUID)
            Me.ProcessoMarcatura = Me.TipoSchemaProcessi(gGUIDDir)
            Me.IsProcessoMarcaturaModi = True
            Me.buInfoCampi.Enabled = False
            Me.labGUID_SchemaVR_isNew.Visible = Me.isNew
        End If
    End Sub

    Private Sub buRevisione_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buRevisione.Click
        ' Revision is a two-digit counter: empty becomes "00", "07" becomes "08", and "99" wraps
        ' to "00". Non-numeric text is left unchanged, but the revision date is still set to now.
        If Me.txtRevisione.Text.Trim = String.Empty Then
            Me.txtRevisione.Text = "00"
        ElseIf IsNumeric(Me.txtRevisione.Text) Then
            Dim iAppo As Integer = CInt(Me.txtRevisione.Text) + 1
            If iAppo > 99 Then iAppo = 0
            Me.txtRevisione.Text = iAppo.ToString("00")
        End If
        Me.comdtRevisione.Value = Now
        ' The text box's Tag is reported as the changed field, using the same reporting sequence
        ' as the process check.
        Me.sLastParseField = Me.txtRevisione.Tag.ToString
        Me.objLastParseValue = Me.txtRevisione.Text
        Me.OnChangedFieldValue()
    End Sub

    Private Sub grdProgetto_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles grdProgetto.Validated
        ' Leaving the project grid re-derives the typology and rewrites the line columns of the
        ' row.
        Me.SetTipologia(True)
    End Sub
    Private Sub uProcesso_NodesChanged(sender As Object, e As Aga.Controls.Tree.TreeModelEventArgs)
        ' A tree edit is reported as a change of field "FT", with the tree event as its value.
        Me.sLastParseField = "FT"
        Me.objLastParseValue = e
        Me.OnChangedFieldValue()
    End Sub
#End Region 'GUI handlers

#Region "Gestione loghi"

    Private Sub buAddLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buAddLogo.Click
        Me.priEditOggetto()
    End Sub
    Private Sub buNullLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buNullLogo.Click
        ' Only clears the grid selection; no row is deleted.
        Me.grdLogo.SelectedIndex = -1
    End Sub
    Private Sub buDelLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buDelLogo.Click
        ' Deletion is offered only when a row is selected.
        If Me.grdLogo.SelectedIndex >= 0 Then
            Me.priDelLogo()
        End If
    End Sub
    Private Sub grdLogo_SelectionChanged(sender As Object, e As EventArgs) Handles grdLogo.SelectionChanged
        ' Outside editing mode the delete button keeps the state set by AbilitaControlli.
        If Me.EnableControls Then Me.buDelLogo.Enabled = Me.grdLogo.SelectedIndex >= 0
    End Sub

#End Region

#End Region 'Handlers

End Class
