Imports System.ComponentModel
Imports System.Text

Imports BrightIdeasSoftware

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.SplitContainerExtender

Imports Jallavik.Macchine.App

Imports Jallavik.Macchine.Core.WinManager.Interfaces

Imports Jallavik.Macchine.Datasets

Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.DataObjects.Library

Namespace UI.Controls
    ''' <summary>
    ''' Questo User Control rappresenta la griglia per la proprietà Campi PER (Pericoli) che stabilisce il legame 
    ''' fra un Articolo Riproducibile ed i Pericoli che contempla. La griglia permette di aggiungere un pericolo alla 
    ''' selezione tramite la funzione di Drag & Drop (ma non di modificare lordine sequenziale) e di eliminare dalla selezione 
    ''' solo l'ultimo elemento (effetto buffer).
    ''' Ciò avviene per rispettare la logica che l'utente non possa eliminare elementi centrali e quindi che venga danneggiata 
    ''' la logica dell'ordine nel legame.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class ucCampoPEREditingControl
        Inherits UserControl

        Implements IWinManagerToolWindowEditingControl
        Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow)


#Region " Component Designer generated code "

        ''' <summary>
        ''' Costruttore con inizializzazione dei componenti
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            'Add any initialization after the InitializeComponent() call
            If Not BaseApp.DesignMode Then
                ' Skipped when BaseApp.DesignMode is True, so the designer shows the Italian texts
                ' and none of these grid settings.
                InitializeMoreComponent()
            End If
        End Sub

        ''' <summary>
        ''' Inizializzazione di componenti aggiuntivi e traduzione linguistica
        ''' </summary>
        ''' <remarks></remarks>
        Private Function InitializeMoreComponent() As Boolean
            ' Replaces the Italian designer texts with BaseApp.GetString translations and sets
            ' view and drag options. On any exception it logs and returns False, and layout
            ' resumes in Finally either way.
            Dim boExecuted As Boolean = False

            Me.SuspendLayout()
            Try
                'Inizializzazione localizzazione linguistica: il costruttore ha già chiamato il metodo InitializeComponent(), 
                'che contiene la UI localizzata in IT
                Me.P0.Text = BaseApp.GetString("Tutti")
                Me.P0.ToolTipText = BaseApp.GetString("Mostra tutti i pericoli, gli eventi e le situazioni pericolose in vigore per la raccolta selezionata")

                Me.P1.Text = BaseApp.GetString("Pericoli")
                Me.P1.ToolTipText = BaseApp.GetString("Mostra tutti i pericoli in vigore")

                Me.P2.Text = BaseApp.GetString("Eventi pericolosi")
                Me.P2.ToolTipText = BaseApp.GetString("Mostra tutti gli eventi pericolosi in vigore")

                Me.P3.Text = BaseApp.GetString("Situazioni pericolose")
                Me.P3.ToolTipText = BaseApp.GetString("Mostra tutte le situazioni pericolose in vigore")

                Me.buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
                Me.mnuFilterCollectionAll.Text = BaseApp.GetString("Tutte le raccolte")

                Me.grdCollection.EmptyListMsg = BaseApp.GetString("Nessun pericolo risponde ai criteri di filtro")

                Me.labJunk01.Text = BaseApp.GetString("Pericoli selezionati") & ":"
                Me.grdSelection.EmptyListMsg = BaseApp.GetString("Nessun pericolo selezionato")

                Me.buSelect.Text = BaseApp.GetString("Seleziona pericolo") & "..."
                Me.buSelect.ToolTipText = BaseApp.GetString("Aggiunge il pericolo alla selezione")
                Me.buUnSelect.Text = BaseApp.GetString("Rimuovi selezionato")
                Me.buUnSelect.ToolTipText = BaseApp.GetString("Rimuove il pericolo dalla selezione")

                'Imposta la vista dellordine con cui saranno messi in relazione Articolo Riproducibile e Pericolo
                Me.grdCollection.View = View.Tile
                Me.grdCollection.HideSelection = True
                Me.grdCollection.MultiSelect = True
                ' Both grids are drag sources and drop sinks. The ModelCanDrop handlers accept
                ' only drops from the other grid, so rows cannot be reordered by dragging within
                ' one grid.
                Me.grdCollection.IsSimpleDragSource = True
                Me.grdCollection.IsSimpleDropSink = True

                Me.grdSelection.View = View.Tile
                Me.grdSelection.HideSelection = True
                Me.grdSelection.MultiSelect = True
                Me.grdSelection.IsSimpleDragSource = True
                Me.grdSelection.IsSimpleDropSink = True

                'Imposta la gestione degli elementi nelluso dello SplitterContainer 
                Me.cMainSplitExtender = New clSplitContainerExtender(Me.panMain)

                'Aggiunge la barra dei filtri al pannello principale L1
                Me.cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(Me.tabFilter)
                Me.cMainSplitExtender.MainPanel.InnerControl = Me.grdCollection

                Me.cMainSplitExtender.DetailPanel.InnerControl = Me.grdSelection
                Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun pericolo selezionato")

                BaseApp.FixDefaultFont(Me.Controls)
                boExecuted = True
            Catch ex As Exception
                boExecuted = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                Me.ResumeLayout(False)
                Me.PerformLayout()
            End Try

            Return boExecuted
        End Function

#End Region

#Region " Fields "

        Private cFactory As DataObjectFactory

        Private dsDataSourceReference As DataSet
        Private dsDataSourceInternal As cemfuDataSet

        Private sLocalizzazioneDocumento As String
        Private sSelectedCollectionName As String = String.Empty
        Private sDefaultCollectionName As String = String.Empty
        Private lisIsSyncCollection As Generic.List(Of String) = Nothing

        Private cMainSplitExtender As clSplitContainerExtender

        '------------------------------------------------------------------------------------------------------------
        Private rowSelectedARCampo As cemfuDataSet.docFTVRSchedaARCampoRow = Nothing
        Private frmReferenceForm As Form = Nothing

        Private boControlRefreshed As Boolean = False

#End Region

#Region " Properties "

        ''' <summary>
        ''' Ottiene una istanza inizializzata della Factory di Oggetti di Business
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property Factory() As DataObjectFactory
            Get
                Return Me.cFactory
            End Get
            Protected Set(ByVal value As DataObjectFactory)
                Me.cFactory = value
            End Set
        End Property

        ''' <summary>
        ''' Ottiene il contenitore del DataSource proveniente dal DocumentControl. Il contenitore è comune a tutti quelli
        ''' che provengono dalla popolatura per riferimento.
        ''' Per un variante del documento (in comune per qualsiasi tipo di proprietà documentale) esisterà solo un DataSource
        ''' e per linserimento di una proprietà con riferimento saranno aggiunte righe alle multiverse tabelle e view 
        ''' per le entità richieste.
        ''' Il DataSource competente per la verifica di un riferimento per il controllo dei campi con PER (Pericolo)
        ''' contiene gruppi di pericoli e lista dei pericoli.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property DataSourceReference() As DataSet
            Get
                Return Me.dsDataSourceReference
            End Get
            Protected Set(ByVal value As DataSet)
                ' The grids are re-initialized only for a different DataSet instance. The " GUID
                ' IS NULL " filter set by Init stays until ApplyFilterSelection replaces it.
                If Me.dsDataSourceReference IsNot value Then
                    Me.dsDataSourceReference = value

                    If Me.dsDataSourceReference IsNot Nothing Then
                        'Questa griglia selezione pericoli e non può contenere dettagli se non da editare
                        'Se il pericolo non fa parte delle tabelle postate al Server, lopperazione di Drag & Drop funziona
                        'perchè movimenta le righe elencate nel DataSource locale
                        Me.grdSelection.Init(Me.dsDataSourceReference, "norPericolo", " GUID IS NULL ")

                        ' The group-title converter of the second column is replaced only when one
                        ' is already present. From then on a null group key gets the selection
                        ' count as its title.
                        If Me.grdSelection.AllColumns(1) IsNot Nothing Then
                            Dim objOLVColumn As OLVColumn = Me.grdSelection.AllColumns(1)
                            If objOLVColumn.GroupKeyToTitleConverter IsNot Nothing Then
                                Dim myGroupKeyToTitleConverter As GroupKeyToTitleConverterDelegate
                                myGroupKeyToTitleConverter = New GroupKeyToTitleConverterDelegate(AddressOf Me.grdSelection_GroupKeyToTitleConverter)
                                objOLVColumn.GroupKeyToTitleConverter = myGroupKeyToTitleConverter
                            End If
                        End If

                    End If

                    ' Any new DataSet marks the control as needing OnRefreshControl.
                    Me.IsControlRefreshed = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Ottiene il contenitore del DataSource che può essere modificato dal DocumentControl. 
        ''' Per un variante del documento (in comune per qualsiasi tipo di proprietà documentale) esisterà solo un DataSource
        ''' e per linserimento di una proprietà con riferimento saranno aggiunte righe alle multiverse tabelle e view 
        ''' per le entità richieste.
        ''' Il DataSource competente per collegare gli stati dei pericoli con il controllo di una proprietà PER (Pericolo)
        ''' contiene lintera raccolta delle proprietà documentali più specifiche (in base al tipo di documento a cui 
        ''' appartengono) verificate per quel riferimento.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property DataSourceInternal() As cemfuDataSet
            Get
                Return Me.dsDataSourceInternal
            End Get
            Protected Set(ByVal value As cemfuDataSet)
                If Me.dsDataSourceInternal IsNot value Then
                    Me.dsDataSourceInternal = value

                    If Me.dsDataSourceInternal IsNot Nothing Then
                        'Questa griglia ha il compito di raggruppare per tematica (tipologia della raccolta)
                        Me.grdCollection.Init(Me.dsDataSourceInternal, "norPericolo", " GUID IS NULL ")
                    End If

                    Me.IsControlRefreshed = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' Ottiene o imposta la tratta geografica (Expression Country Code) dei doc da considerare per le verifiche nella griglia
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Property LocalizzazioneDocumento() As String
            Get
                Return Me.sLocalizzazioneDocumento
            End Get
            Protected Set(ByVal value As String)
                ' Stored upper-cased so the 'IT' and 'EN' checks in ApplyFilterCollection do not
                ' depend on the caller's casing.
                Me.sLocalizzazioneDocumento = value.ToUpperInvariant()
            End Set
        End Property

        Public Overridable Property SelectedCollectionName() As String
            Get
                Return Me.sSelectedCollectionName
            End Get
            Protected Set(value As String)
                ' VB string comparison treats Nothing as equal to an empty string, so switching
                ' between the two leaves the caption unchanged. An empty name shows the
                ' all-collections caption.
                If value <> Me.sSelectedCollectionName Then
                    If String.IsNullOrEmpty(value) Then
                        Me.buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
                    Else
                        Me.buFilterCollection.Text = BaseApp.GetStringFormat("Raccolta: {0}", value)
                    End If

                    Me.sSelectedCollectionName = value
                End If
            End Set
        End Property

        Public Overridable Property DefaultCollectionName() As String
            Get
                Return Me.sDefaultCollectionName
            End Get
            Protected Set(value As String)
                Me.sDefaultCollectionName = value
            End Set
        End Property

        ''' <summary>
        ''' Default indexed property telling whether a group name has already been synced. The
        ''' getter returns False while no list exists.
        ''' </summary>
        Default Public Overridable Property IsSyncCollection(sSelectedCollectionName As String) As Boolean
            Get
                Dim boIsSynced As Boolean = False

                If Me.lisIsSyncCollection IsNot Nothing AndAlso Me.lisIsSyncCollection.Count > 0 Then
                    boIsSynced = Me.lisIsSyncCollection.Contains(sSelectedCollectionName)
                End If

                Return boIsSynced
            End Get
            Protected Set(value As Boolean)
                ' The list is created only when a non-empty name is set to True. Setting False
                ' before that does nothing.
                If Me.lisIsSyncCollection Is Nothing Then
                    If value Then
                        If Not String.IsNullOrEmpty(sSelectedCollectionName) Then
                            Me.lisIsSyncCollection = New Generic.List(Of String)() From {sSelectedCollectionName}
                        End If
                    End If
                Else
                    ' An empty or null name with an existing list resets the flags of every group,
                    ' whatever the value.
                    If String.IsNullOrEmpty(sSelectedCollectionName) Then
                        Me.lisIsSyncCollection.Clear()
                        Me.lisIsSyncCollection = Nothing
                    Else
                        If value Then
                            If Not Me.lisIsSyncCollection.Contains(sSelectedCollectionName) Then
                                Me.lisIsSyncCollection.Add(sSelectedCollectionName)
                            End If
                        Else
                            If Me.lisIsSyncCollection.Contains(sSelectedCollectionName) Then
                                Me.lisIsSyncCollection.Remove(sSelectedCollectionName)
                            End If
                        End If
                    End If
                End If
            End Set
        End Property

        Public ReadOnly Property IsEnabled() As Boolean
            Get
                ' Editing is allowed only for a selected field row whose Stato is non-null and
                ' starts with "RW". OnEnableControl and OnRefreshControl both depend on this.
                Return Not Me.SelectedRow Is Nothing AndAlso Not Me.SelectedRow.IsStatoNull() AndAlso Me.SelectedRow.Stato.StartsWith("RW")
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Questo metodo permette di sincronizzare la tipologia del pericolo nel DataSource interno (principale)
        ''' facendo ricorso alla procedura di STORED (sp_SyncPericoliByRaccolta) che controlla se sono o meno rispettati
        ''' vincoli single/multiselect e mutual explusive.
        ''' In caso di ambiguità nella selezione alla fine resta verificata la selezione dellultima Proprietà DOC 
        ''' (ordinate per data di verifica ascendente).
        ''' </summary>
        ''' <param name="sNewSelectedCollectionName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SyncByCollectionName(sNewSelectedCollectionName As String) As Boolean
            ' Returns the result of ApplyFilterCollection when the sync step succeeds, and False
            ' otherwise. Exceptions are logged, not rethrown.
            Dim boCollectionSynced As Boolean = False

            Try
                'Per le tematiche già sync non ripete lazione di sincronizzazione
                If Not String.IsNullOrEmpty(sNewSelectedCollectionName) Then
                    boCollectionSynced = Me.IsSyncCollection(sNewSelectedCollectionName)
                    If Not boCollectionSynced Then
                        ' Freeze stops grdCollection from redrawing while the sync changes rows
                        ' bound to it.
                        Using Wait As New clWaitCursor()
                            'Prima di sync disabilita controllo visivo
                            Me.grdCollection.Freeze()
                            Try

                            'Il metodo disabilita listino se trova 
                            boCollectionSynced = DataObjectFactoryAssistant.Instance(Me.Factory).SyncPericoliByRaccoltaAndLocale(Me.DataSourceInternal, sNewSelectedCollectionName, Me.LocalizzazioneDocumento)

                            ' A failed sync leaves the flag unset so the next call retries.
                            ' boCollectionSynced stays False, so the selected group and the filter
                            ' stay unchanged.
                            If boCollectionSynced Then
                                Me.IsSyncCollection(sNewSelectedCollectionName) = True
                            End If

                            Finally
                            'ripristina controllo visivo
                            Me.grdCollection.Unfreeze()
                            End Try
                        End Using
                    End If
                Else
                    'Accetta (a parere logico del utente finale) loperazione di cambio Tipo Pericolo solo se presenta Regole di Stato
                    If Me.DataSourceInternal.norPericoloGruppoView.Rows.Count > 0 Then
                        ' An empty name means every group: each group not yet synced is synced in
                        ' turn, and a failure only leaves that group's flag unset. The branch then
                        ' counts as successful, so the group filter is cleared even when some
                        ' syncs failed or the view is empty.
                        Using Wait As New clWaitCursor()
                            'Prima di sync disabilita controllo visivo
                            Me.grdCollection.Freeze()
                            Try

                            For Each row As cemfuDataSet.norPericoloGruppoViewRow In Me.DataSourceInternal.norPericoloGruppoView.Rows
                                Dim sGruppoTematico As String = If(row.IsGruppoTematicoNull(), String.Empty, row.GruppoTematico)
                                If Not String.IsNullOrEmpty(sGruppoTematico) Then
                                    If Not Me.IsSyncCollection(sGruppoTematico) Then

                                        'Il metodo disabilita listino e normativa se trova 
                                        boCollectionSynced = DataObjectFactoryAssistant.Instance(Me.Factory).SyncPericoliByRaccoltaAndLocale(Me.DataSourceInternal, sGruppoTematico, Me.LocalizzazioneDocumento)
                                        If boCollectionSynced Then
                                            Me.IsSyncCollection(sGruppoTematico) = True
                                        End If
                                    End If
                                End If
                            Next
                            Finally
                            'ripristina controllo visivo
                            Me.grdCollection.Unfreeze()
                            End Try
                        End Using
                    End If

                    'Lattivazione del filtro non rappresenta unazione critica
                    boCollectionSynced = True
                End If

                'la selezione della raccolta può essere fatta indipendentemente dal risultato dei valori da inserire nel DataSource
                'perchè non interferisce con gli eventuali controllo del stato del documento visualizzato
                If boCollectionSynced Then
                    'Memorizza la selezione corrente
                    Me.SelectedCollectionName = sNewSelectedCollectionName

                    'applica filtro
                    boCollectionSynced = Me.ApplyFilterCollection()
                End If
            Catch ex As Exception
                boCollectionSynced = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            'mantiene boCollectionSynced in base allesito della sincronizzazione
            Return boCollectionSynced
        End Function

        ''' <summary>
        ''' Questo metodo crea un elenco di tematiche relative ai tipi di pericoli giá selezionati e prepara la 
        ''' lista da visualizzare nel controllo principale (Griglia della raccolta)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function SyncCollectionList() As Boolean
            ' Rebuilds the group entries of the collection drop-down from norPericoloGruppoView
            ' and keeps the designer items. Called on every drop-down opening and from
            ' OnRefreshControl.
            Dim boSyncList As Boolean = False

            Try
                Dim lisDropDownValues As New Generic.Dictionary(Of String, System.Windows.Forms.ToolStripMenuItem)
                Dim sFilterPrefix As String = "mnuRaccoltaPericoli"

                'metto in lista gli elementi del men esistenti
                For Each item As ToolStripItem In Me.buFilterCollection.DropDownItems
                    ' Only items named with the prefix are managed here, so mnuFilterCollectionAll
                    ' and the separator are never collected or removed.
                    If TypeOf item Is ToolStripMenuItem AndAlso item.Name.StartsWith(sFilterPrefix) Then
                        Call lisDropDownValues.Add(item.Name, item)
                    End If
                Next

                'Se non ci è possibile controllare il numero di entries possibili per la lista del men raccolte
                'resetta il default name
                If lisDropDownValues.Count = 0 Then
                    ' With no group entries yet, the default is cleared so the first group listed
                    ' below becomes the new default. Once entries exist, the earlier default is
                    ' kept.
                    Me.DefaultCollectionName = String.Empty
                End If


                'Adegua la lista dei nomi delle tematiche nel men a tendina dei Filtri Raccolta
                If DataObjectFactoryAssistant.Instance(Me.Factory).SyncRiepilogoRaccoltePericoli(Me.DataSourceInternal, Me.LocalizzazioneDocumento) Then
                    If Me.DataSourceInternal.norPericoloGruppoView.Rows.Count > 0 Then
                        For Each row As cemfuDataSet.norPericoloGruppoViewRow In Me.DataSourceInternal.norPericoloGruppoView.Rows
                            Dim sGruppoTematico As String = If(row.IsGruppoTematicoNull(), String.Empty, row.GruppoTematico)
                            Dim iTotalePericoli As Integer = If(row.IsTotalePericoliNull(), 0, row.TotalePericoli)

                            ' Groups with an empty name or no hazards get no entry. For example,
                            ' group Meccanici with 1 hazard gives item name
                            ' mnuRaccoltaPericoliMeccanici and text from "{0} ({1} pericolo)";
                            ' with 3 hazards the plural format is used.
                            If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso iTotalePericoli > 0 Then
                                'Deve aggiungere solo se il campo derivato non è vuoto (boInsert=True)
                                Dim sFilterItemName As String = sFilterPrefix & sGruppoTematico
                                Dim sFilterItemText As String = BaseApp.GetStringFormat(If(iTotalePericoli = 1, "{0} ({1} pericolo)", "{0} ({1} pericoli)"), sGruppoTematico, iTotalePericoli)

                                Dim item As ToolStripMenuItem = Nothing
                                If lisDropDownValues.TryGetValue(sFilterItemName, item) = False Then
                                    'voce non presente
                                    item = New ToolStripMenuItem(sFilterItemText, Nothing, AddressOf Me.mnuFilterCollectionAll_Click, sFilterItemName)
                                    ' Tag holds the raw group name that
                                    ' mnuFilterCollectionAll_Click reads. The All item has no Tag,
                                    ' which means every group.
                                    item.Tag = sGruppoTematico
                                    Me.buFilterCollection.DropDownItems.Add(item)
                                Else
                                    If sFilterItemText <> item.Text Then
                                        'aggiorna valore, observando se è necessario resettare lo stato del filtro (pericoli gi delezionati per una data raccolta)
                                        item.Text = sFilterItemText
                                        ' A changed text means the hazard count changed. The
                                        ' group's sync flag is dropped so that the next selection
                                        ' of that group syncs again.
                                        Me.IsSyncCollection(sGruppoTematico) = False
                                    End If
                                    'Elimina la voce della ricerca di rimozione
                                    Call lisDropDownValues.Remove(sFilterItemName)
                                End If

                                'imposta valore di default se vuoto
                                If String.IsNullOrEmpty(Me.DefaultCollectionName) Then
                                    Me.DefaultCollectionName = sGruppoTematico
                                End If

                                ' Only entries kept or added in this pass are re-checked, and the
                                ' one matching SelectedCollectionName gets the check mark.
                                item.Checked = (sGruppoTematico = Me.SelectedCollectionName)
                            End If
                        Next
                    End If
                End If

                ' Entries still in the dictionary have no group in the current summary and are
                ' removed. When SyncRiepilogoRaccoltePericoli returns False nothing was matched,
                ' so every group entry is removed.
                If lisDropDownValues.Values.Count > 0 Then
                    'Rimuove le voci del menù filtro Raccolte che non sono piú menù
                    For Each item As ToolStripMenuItem In lisDropDownValues.Values
                        If buFilterCollection.DropDownItems.Contains(item) Then
                            buFilterCollection.DropDownItems.Remove(item)
                            RemoveHandler item.Click, AddressOf mnuFilterCollectionAll_Click
                            item = Nothing
                        End If
                    Next
                End If
                'Rilascia la memoria della lista temporanea
                lisDropDownValues.Clear()

                boSyncList = True
            Catch ex As Exception
                boSyncList = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return boSyncList
        End Function

        ''' <summary>
        ''' Questo metodo applica un filtro alla griglia della lista delle selezioni dei tipi di 
        ''' pericoli in base al desiderio dellutente di visualizzare un particolare pannello di 
        ''' suddivisione (che normalmente contiene una tematica)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ApplyFilterCollection() As Boolean
            Dim boApplyed As Boolean = False
            Dim sbPar As New StringBuilder()

            Try
                'Base filter
                Dim objFilterType As Object = Me.tabFilter.SelectedTab
                ' Without a selected field row there are no links, so no exclusion clause is
                ' added.
                Dim aryARCampoPericoloRows() As cemfuDataSet.relARCampoPericoloRow = If(Me.SelectedRow Is Nothing, Nothing, Me.SelectedRow.GetrelARCampoPericoloRows())

                'La clausola del filtro Raccolta Pericoli esclude il pericolo ecologico
                'il filtro è unione della clausola Localizzazione = '<Codice Paese>' OR Localizzazione (Null)
                If Me.LocalizzazioneDocumento = "IT" Then
                    'controlla se la localizazazione è nulla o IT oppure EN (Inglese mondo), ma non altro Paese!
                    sbPar.Append(" (Localizzazione = 'IT' or Localizzazione is null) ")
                ElseIf Me.LocalizzazioneDocumento = "EN" Then
                    'controlla se la localizazazione nulla o valorizzata EN (Inglese mondo)
                    sbPar.Append(" (Localizzazione = 'EN' ) ")
                Else
                    ' Any other code accepts rows of that code or 'EN'. 'IT' also accepts a null
                    ' Localizzazione, while 'EN' accepts only 'EN'. The locale clause always comes
                    ' first, so every later clause can start with AND.
                    sbPar.AppendFormat(" (Localizzazione = '{0}' OR Localizzazione = 'EN' ) ", Me.LocalizzazioneDocumento)
                End If


                ' Every tab requires Stato 'CRE'. P0 takes every Tipo except 'CAP', and P1, P2 and
                ' P3 take exactly 'PER', 'PEV' and 'PES'. Any other selected tab adds no state or
                ' type clause.
                If objFilterType Is Me.P0 Then
                    sbPar.Append(" AND ((Stato = 'CRE') AND (Tipo <> 'CAP')) ")
                ElseIf objFilterType Is Me.P1 Then
                    sbPar.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PER')) ")
                ElseIf objFilterType Is Me.P2 Then
                    sbPar.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PEV')) ")
                ElseIf objFilterType Is Me.P3 Then
                    sbPar.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PES')) ")
                End If

                'Se la Collection Name è vuota allora visualizza solo i pericoli senza alcun gruppo di appartenenza 
                'Se voluti visualizzare tutti i tipi di gruppi pericolo leggere funzione 'SyncByCollectionName'
                If Not String.IsNullOrEmpty(Me.SelectedCollectionName) Then
                    'Se la Collection contiene apici, è necessario stamparli doppi
                    Dim sSelectedCollectionName As String = If(Me.SelectedCollectionName.Contains("'"), Me.SelectedCollectionName.Replace("'", "''"), Me.SelectedCollectionName)
                    ' An empty SelectedCollectionName adds no group clause, so hazards of every
                    ' GruppoTematico pass. Quotes are doubled because the name sits inside a
                    ' quoted literal of the filter expression: d'uso becomes 'd''uso'.
                    sbPar.AppendFormat(" AND (GruppoTematico = '{0}') ", sSelectedCollectionName)
                End If

                'Cerca di utilizzare la performance e di rendere meno le selezioni intellegibili allutente esaltando
                'cosi il concetto di esclusione che esistere fra eventuale tipo divergente di pericolo
                If Not aryARCampoPericoloRows Is Nothing AndAlso aryARCampoPericoloRows.Length > 0 Then
                    Dim sbExcl As StringBuilder = Nothing

                    Try
                        ' The LINQ query is lazy, so the DirectCast and the join run during the
                        ' For Each below. Any failure there lands in the inner Catch, which drops
                        ' only the exclusion clause and keeps the locale, type and group clauses.
                        Dim query As Object = From rel In aryARCampoPericoloRows _
                                              Join per In DirectCast(Me.DataSourceReference, cemfuDataSet).norPericolo.Where(Function(p) p.RowState <> DataRowState.Deleted) _
                                              On rel.GUID_norPericolo Equals per.GUID _
                                              Select per.GUIDP_norPericoloMaster

                        'Se raggruppiamo per GUIDP_norPericoloMaster il pericolo che sopprime tutti gli altri sarà visibile mentre
                        'gli altri se esso dovesse essere presente pur presentando GUIDP_norPericoloMaster si limiterebbe ad essere invisibile 
                        For Each pRow As Guid In query
                            ' Each linked hazard contributes its master GUID to the exclusion. For
                            ' example, masters A and B give " AND (  GUID <> 'A'  AND GUID <> 'B'
                            ' ) ".
                            If sbExcl Is Nothing Then
                                'definisce come pericolo visibile quello Padre GUID_norPericolo (messo in relazione alleffetto CampoAR che contempla
                                '1-M pericoli
                                sbExcl = New StringBuilder(String.Format(" GUID <> '{0}' ", pRow.ToString()))
                            Else
                                sbExcl.AppendFormat(" AND GUID <> '{0}' ", pRow.ToString())
                            End If
                        Next
                    Catch ex As Exception
                        sbExcl = Nothing
                        BaseApp.Current.GlobalLogger.Append(ex)
                    Finally
                        If Not sbExcl Is Nothing Then
                            sbPar.AppendFormat(" AND ( {0} ) ", sbExcl.ToString())
                        End If
                    End Try
                End If

                'Marca come completata lesecuzione del metodo
                boApplyed = True
            Catch ex As Exception
                boApplyed = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                If boApplyed AndAlso Not sbPar Is Nothing Then
                    ' The filter is replaced only when the whole expression was built. On failure
                    ' the grid keeps its previous filter.
                    Me.grdCollection.BindingSourceFilter = sbPar.ToString()
                End If
            End Try

            Return boApplyed
        End Function

        ''' <summary>
        ''' Questo metodo applica un filtro alla griglia della lista delle selezioni dei tipi di 
        ''' pericoli in base alla selezione fatta nel DataSource Interno
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ApplyFilterSelection() As Boolean
            Dim boApplyed As Boolean = False
            Dim sbPar As StringBuilder = Nothing

            Try
                'Applica il filtro con GUID presenti nella selezione attualmente modificata
                Dim aryARCampoPericoloRows() As cemfuDataSet.relARCampoPericoloRow = If(Me.SelectedRow Is Nothing, Nothing, Me.SelectedRow.GetrelARCampoPericoloRows())

                'Imposta il filtro con solo i pericoli contenuti allinterno del DataSource
                'Si aspetta che lordine definito dalla tabella figlia relARCampoPericolo non sia rispettato perchè perderemo lordine dei Pericoli
                'in relazione con lAttributo CampoAR selezionato
                If Not aryARCampoPericoloRows Is Nothing AndAlso aryARCampoPericoloRows.Length > 0 Then
                    For Each pRow As cemfuDataSet.relARCampoPericoloRow In aryARCampoPericoloRows
                        Dim guidNorPericolo As Guid = pRow.GUID_norPericolo
                        If sbPar Is Nothing Then
                            ' For example, links to g1 and g2 give " GUID = 'g1'  OR GUID = 'g2'
                            ' ".
                            sbPar = New StringBuilder(String.Format(" GUID = '{0}' ", guidNorPericolo.ToString()))
                        Else
                            sbPar.AppendFormat(" OR GUID = '{0}' ", guidNorPericolo.ToString())
                        End If
                    Next
                Else
                    ' No field row or no links falls back to " GUID IS NULL ", the same filter
                    ' Init sets.
                    sbPar = New StringBuilder(" GUID IS NULL ")
                End If

                'Memorizza che ha adeguatamete filtrato la griglia 
                boApplyed = True
            Catch ex As Exception
                boApplyed = False
                ' On failure the same fallback is used. sbPar is never Nothing in Finally, so the
                ' selection grid filter is always reassigned.
                sbPar = New StringBuilder(" GUID IS NULL ")

                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                If Not sbPar Is Nothing Then
                    Me.grdSelection.BindingSourceFilter = sbPar.ToString()
                End If
            End Try

            Return boApplyed
        End Function

        Protected Overridable Function OnSelectAndUnSelect(lisSelection As IList, boSelect As Boolean) As Boolean
            Dim boEventHandled As Boolean = False

            Try
                'Solo se collegato ad un reference form
                Dim iwmWindow As IWinManagerReferenceWindow = Nothing
                ' The target is the ReferenceForm itself when it is a reference window, otherwise
                ' the CurrentMasterContent of a tool window. Any other form leaves iwmWindow
                ' Nothing.
                If Not Me.ReferenceForm Is Nothing Then
                    If TypeOf Me.ReferenceForm Is IWinManagerReferenceWindow Then
                        iwmWindow = Me.ReferenceForm
                    ElseIf TypeOf Me.ReferenceForm Is IWinManagerToolWindow Then
                        Dim iwmToolWindow As IWinManagerToolWindow = Me.ReferenceForm
                        If Not iwmToolWindow.CurrentMasterContent Is Nothing AndAlso TypeOf iwmToolWindow.CurrentMasterContent Is IWinManagerReferenceWindow Then
                            iwmWindow = iwmToolWindow.CurrentMasterContent
                        End If
                    End If
                End If

                ' With no resolved window, an empty list or no delegate for the command, nothing
                ' is called and False is returned. Callers then call EventMan.Display.
                If Not lisSelection Is Nothing AndAlso lisSelection.Count > 0 AndAlso Not iwmWindow Is Nothing Then
                    ' Linking asks the window for "SelectMasterPericolo" and unlinking for
                    ' "UnSelectShadowPericolo".
                    Dim ehdHandler As EventHandler(Of EventArgs) = iwmWindow.CommandDelegate(If(boSelect, "SelectMasterPericolo", "UnSelectShadowPericolo"))

                    If Not ehdHandler Is Nothing Then
                        Dim intEventCounter As Integer = 0

                        Using Wait As New clWaitCursor()
                            For Each objItem As Object In lisSelection
                                ' Items that are not DataRowViews over a norPericoloRow are
                                ' skipped and not counted.
                                If Not objItem Is Nothing AndAlso TypeOf (objItem) Is DataRowView Then
                                    Dim drwSelected As DataRow = CType(objItem, DataRowView).Row
                                    If Not drwSelected Is Nothing AndAlso TypeOf (drwSelected) Is cemfuDataSet.norPericoloRow Then
                                        Dim norPericoloRow As cemfuDataSet.norPericoloRow = drwSelected
                                        Dim evSelection As New Jallavik.Framework.CancelEventArgs(Of cemfuDataSet.norPericoloRow)(norPericoloRow)

                                        'Evita la gestione del bubble di riga
                                        evSelection.Cancel = True
                                        ' The handler gets the edited field row as sender and must
                                        ' set Cancel back to False to accept the hazard. Cancel
                                        ' starts True, so a handler that leaves it alone counts as
                                        ' a refusal. The first refusal stops the loop: rows
                                        ' already accepted stay applied and later rows are never
                                        ' sent.
                                        ehdHandler(Me.SelectedRow, evSelection)

                                        If evSelection.Cancel Then
                                            Exit For
                                        End If

                                        intEventCounter += 1
                                    End If
                                End If
                            Next
                        End Using

                        ' True when at least one row was accepted. That also sets
                        ' IsControlRefreshed to False in Finally.
                        boEventHandled = (intEventCounter > 0)
                    End If
                End If

                'Observa un Refresh del controllo
            Catch ex As Exception
                boEventHandled = False

                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                If boEventHandled Then
                    Me.IsControlRefreshed = False
                End If
            End Try

            Return boEventHandled
        End Function

#End Region

#Region " Event Handlers "

        Private Sub grdCollection_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCollection.ModelCanDrop
            ' Dropping rows from grdSelection onto the collection grid unlinks them (Move). Drops
            ' from any other source are refused.
            If e.SourceListView Is Me.grdSelection AndAlso Not e.SourceModels Is Nothing AndAlso e.SourceModels.Count > 0 Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        End Sub

        Private Sub grdCollection_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCollection.ModelDropped
            If OnSelectAndUnSelect(e.SourceModels, False) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub grdCollection_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCollection.DoubleClick
            If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub grdCollection_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCollection.KeyUp
            ' Space and Enter link the selected rows, as double-click does.
            If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
                e.Handled = True
                If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then
                    OnRefreshControl()
                Else
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        Private Sub grdCollection_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCollection.GotFocus, grdCollection.SelectionChanged
            ' buSelect is on only while a field row is selected, this grid has focus and it has
            ' selected rows. LostFocus turns it off again.
            Dim boEnableControl As Boolean = (Not Me.SelectedRow Is Nothing AndAlso grdCollection.Focused AndAlso Not grdCollection.SelectedObjects Is Nothing AndAlso grdCollection.SelectedObjects.Count > 0)

            Me.buSelect.Enabled = boEnableControl
        End Sub

        Private Sub grdCollection_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCollection.LostFocus
            Me.buSelect.Enabled = False
        End Sub

        Private Sub grdSelection_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdSelection.ModelCanDrop
            ' Dropping rows from grdCollection links them (Link). Drops from grdSelection itself
            ' are refused.
            If e.SourceListView Is Me.grdCollection AndAlso Not e.SourceModels Is Nothing AndAlso e.SourceModels.Count > 0 Then
                e.Effect = DragDropEffects.Link
            Else
                e.Effect = DragDropEffects.None
            End If
        End Sub

        Private Sub grdSelection_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdSelection.ModelDropped
            If OnSelectAndUnSelect(e.SourceModels, True) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub grdSelection_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelection.DoubleClick
            If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub grdSelection_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdSelection.KeyUp
            ' Space and Enter unlink the selected rows, as double-click does.
            If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
                e.Handled = True
                If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then
                    OnRefreshControl()
                Else
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        Private Sub grdSelection_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelection.GotFocus, grdSelection.SelectionChanged
            Dim boEnableControl As Boolean = (Not Me.SelectedRow Is Nothing AndAlso grdSelection.Focused AndAlso Not grdSelection.SelectedObjects Is Nothing AndAlso grdSelection.SelectedObjects.Count > 0)

            Me.buUnSelect.Enabled = boEnableControl
        End Sub

        Private Sub grdSelection_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelection.LostFocus
            Me.buUnSelect.Enabled = False
        End Sub

        Private Function grdSelection_GroupKeyToTitleConverter(groupKey As System.Object) As String
            Dim sNumberOfSelectedItems As String = String.Empty

            Try
                ' Ungrouped rows (null key) get a title counting the grid's Items, singular for
                ' exactly one. Any error yields an empty title.
                If BaseApp.IsNull(groupKey) Then
                    If Me.grdSelection.Items.Count = 1 Then
                        sNumberOfSelectedItems = BaseApp.GetString("1 pericolo selezionato")
                    Else
                        sNumberOfSelectedItems = BaseApp.GetStringFormat("{0} pericoli selezionati", Me.grdSelection.Items.Count)
                    End If
                Else
                    sNumberOfSelectedItems = groupKey.ToString()
                End If
            Catch ex As Exception
                sNumberOfSelectedItems = String.Empty
            End Try

            Return sNumberOfSelectedItems
        End Function

        Private Sub buSelect_Click(sender As Object, e As EventArgs) Handles buSelect.Click
            ' Focus goes back to grdCollection afterwards so its GotFocus handler re-evaluates
            ' buSelect.
            If OnSelectAndUnSelect(Me.grdCollection.SelectedObjects, True) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If

            'passa linput focus allelemento visibile nella griglia in fase di selezione
            Me.grdCollection.Focus()
        End Sub

        Private Sub buUnSelect_Click(sender As Object, e As EventArgs) Handles buUnSelect.Click
            ' Focus goes back to grdSelection afterwards so its GotFocus handler re-evaluates
            ' buUnSelect.
            If OnSelectAndUnSelect(Me.grdSelection.SelectedObjects, False) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If

            'passa linput focus allelemento visibile nella griglia in fase di selezione
            Me.grdSelection.Focus()
        End Sub


        Private Sub buFilterCollection_DropDownOpening(sender As Object, e As EventArgs) Handles buFilterCollection.DropDownOpening
            ' The group menu is rebuilt on every opening so its counts follow the current
            ' DataSourceInternal.
            Call Me.SyncCollectionList()
        End Sub

        Private Sub mnuFilterCollectionAll_Click(sender As Object, e As EventArgs) Handles mnuFilterCollectionAll.Click
            ' Shared by the All item and every group item added in SyncCollectionList. A missing
            ' Tag gives an empty name, which syncs all groups and clears the group filter.
            Dim mnItem As ToolStripMenuItem = sender
            Dim sSelectedCollectioName As String = If(mnItem.Tag Is Nothing, String.Empty, mnItem.Tag.ToString())

            Me.SyncByCollectionName(sSelectedCollectioName)
        End Sub

        Private Sub TabFilter_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles tabFilter.SelectedTabChanged
            ' Changing the type tab only rebuilds the filter; no sync is done.
            Call Me.ApplyFilterCollection()
        End Sub


#End Region

#Region " IWinManagerToolWindowEditingControl Implementations "


        Public Property SelectedRow() As cemfuDataSet.docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRow
            Get
                Return Me.rowSelectedARCampo
            End Get
            Set(value As cemfuDataSet.docFTVRSchedaARCampoRow)
                ' Only a different row marks the control for refresh and raises
                ' SelectedARCampoChanged. The refresh itself is left to the caller.
                If Me.rowSelectedARCampo IsNot value Then
                    Me.rowSelectedARCampo = value
                    Me.IsControlRefreshed = False
                    Me.OnSelectedARCampoChanged(Me.rowSelectedARCampo)
                End If
            End Set
        End Property

        Protected Friend Sub OnSelectedARCampoChanged(row As cemfuDataSet.docFTVRSchedaARCampoRow)
            If Not Me.Events("SelectedARCampoChanged") Is Nothing Then
                Dim oArgs As New Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)(row)
                RaiseEvent SelectedARCampoChanged(Me, oArgs)
            End If
        End Sub

        Public Custom Event SelectedARCampoChanged As EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRowChanged
            AddHandler(value As EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                ' Handlers are kept in the Component.Events list under the string key
                ' "SelectedARCampoChanged". EventHandlerList compares keys by reference, and every
                ' use here is the same interned literal. A key string built at run time would not
                ' find the entry.
                Dim ehdCurrent As EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If ehdCurrent Is Nothing Then
                    Me.Events.AddHandler("SelectedARCampoChanged", value)
                Else
                    Me.Events("SelectedARCampoChanged") = CType([Delegate].Combine(ehdCurrent, value), EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                Dim ehdCurrent As EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If ehdCurrent Is Nothing Then
                    Me.Events.RemoveHandler("SelectedARCampoChanged", value)
                Else
                    Me.Events("SelectedARCampoChanged") = CType([Delegate].Remove(ehdCurrent, value), EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow))
                Dim ehdCurrent As EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of Jallavik.Framework.EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If ehdCurrent IsNot Nothing Then
                    ehdCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event


#End Region

#Region " IWinManagerReferenceSelection(Of TRow) Implementations "

        Public Property ReferenceForm() As Form Implements IWinManagerToolWindowEditingControl.ReferenceForm
            Get
                Return Me.frmReferenceForm
            End Get
            Set(value As Form)
                If Not Me.frmReferenceForm Is value Then
                    'Only once
                    Me.frmReferenceForm = value
                    Me.IsControlRefreshed = False
                End If

                'Reference form refresh at every call
                If Not Me.frmReferenceForm Is Nothing AndAlso TypeOf Me.frmReferenceForm Is IWinManagerToolWindow Then
                    Dim iwmWindow As IWinManagerToolWindow = Me.frmReferenceForm

                    Me.Factory = iwmWindow.ExtraParameters("Factory")
                    Me.DataSourceReference = iwmWindow.ExtraParameters("DataSource")
                    Me.DataSourceInternal = iwmWindow.ExtraParameters("DataSourceInternal")

                    Me.LocalizzazioneDocumento = CType(iwmWindow.ExtraParameters("LocalizzazioneDocumento"), String)
                End If
            End Set
        End Property

        Public Property IsControlRefreshed() As Boolean Implements IWinManagerToolWindowEditingControl.IsControlRefreshed
            Get
                Return Me.boControlRefreshed
            End Get
            Protected Set(value As Boolean)
                Me.boControlRefreshed = value
            End Set
        End Property

        ''' <summary>
        ''' A request to enable is honoured only when IsEnabled is True. The returned value is the
        ''' state actually applied.
        ''' </summary>
        Public Function OnEnableControl(boEnabled As Boolean) As Boolean Implements IWinManagerToolWindowEditingControl.OnEnableControl
            'Acceta il rispetto della selezione solo se abilitata
            If boEnabled Then
                boEnabled = Me.IsEnabled
            End If

            ' When disabled, the filter tabs and the collection grid are hidden and the upper
            ' panel collapses. The selection grid stays visible but disabled.
            Me.tabFilter.Visible = boEnabled
            Me.grdCollection.Visible = boEnabled
            Me.panMain.Panel1Collapsed = Not boEnabled

            Me.grdSelection.Enabled = boEnabled

            ' The buttons follow the same rule as the focus handlers, so they stay off unless
            ' their grid has focus and a selection.
            Me.buSelect.Enabled = boEnabled AndAlso Me.grdCollection.Focused AndAlso Not Me.grdCollection.SelectedObjects Is Nothing AndAlso Me.grdCollection.SelectedObjects.Count > 0
            Me.buUnSelect.Enabled = boEnabled AndAlso Me.grdSelection.Focused AndAlso Not Me.grdSelection.SelectedObjects Is Nothing AndAlso Me.grdSelection.SelectedObjects.Count > 0

            Me.labJunk01.Visible = boEnabled

            Return boEnabled
        End Function

        ''' <summary>
        ''' The return value and IsControlRefreshed reflect only ApplyFilterSelection. Results of
        ''' the collection sync are not included.
        ''' </summary>
        Public Function OnRefreshControl() As Boolean Implements IWinManagerToolWindowEditingControl.OnRefreshControl
            Dim boExecuted As Boolean = False

            Try
                'Applicazione filtro selezione pericoli
                boExecuted = Me.ApplyFilterSelection()

                'Se la griglia è abilitata
                If Me.IsEnabled Then
                    'Cerca il DataSource interno (contenitore di fatto non ancora processato dal server) riempito per riferimento
                    'e controlla se deve modificare selezione dei legami per i pericoli

                    'Applicazione filtro
                    'Se nessun pericolo ancora selezionato in base a necessit logica e tecnologica imposta il filtro predefinito (usualmente il primo in ordine 
                    'alfabetico delle raccolte presenti)
                    If Me.lisIsSyncCollection Is Nothing OrElse Me.lisIsSyncCollection.Count = 0 Then
                        'Carica menù a tendina per la selezione della raccolta se il nome del default fosse ancora vuoto
                        If String.IsNullOrEmpty(Me.DefaultCollectionName) Then
                            ' On the first refresh (no group synced yet) the menu is built when no
                            ' default exists, which fills DefaultCollectionName with the first
                            ' listed group. That group is then synced. With no groups the default
                            ' stays empty and SyncByCollectionName syncs all groups instead.
                            Me.SyncCollectionList()
                        End If

                        'Esegue sincronizzazione per la tematica predefinita 
                        'Questero significa che è stato possibile riordinare DataSourceInternal per le tematiche precedentemente in vigore 
                        'nella raccolta (potrebbe contenere anche una tematica relativa ad un documento diverso)
                        Call Me.SyncByCollectionName(Me.DefaultCollectionName)
                    Else
                        'applica filtro griglia di selezione
                        Call Me.ApplyFilterCollection()
                    End If
                End If
            Catch ex As Exception
                boExecuted = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                Me.IsControlRefreshed = boExecuted
            End Try

            Return boExecuted
        End Function

#End Region

    End Class
End Namespace
