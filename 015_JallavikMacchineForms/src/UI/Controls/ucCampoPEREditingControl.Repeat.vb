' Lets the user link hazard rows (norPericolo) to the docFTVRSchedaARCampo row held in
' SelectedRow, using two list grids. grdCollection shows the internal catalogue, filtered by
' document localization, the chosen type tab and the chosen collection (GruppoTematico), and hides
' hazards that are already linked. grdSelection shows the rows of the reference dataset that
' SelectedRow links to. Assigning ReferenceForm pulls the factory, both datasets and the
' localization from the host tool window, while OnRefreshControl reapplies both filters and loads
' the default collection on first use. Every select or unselect gesture goes through
' OnSelectAndUnSelect, which hands each row to a command delegate of the host reference window,
' and a list of synchronized collection names keeps each collection from being reloaded until its
' hazard count changes.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.App
Imports Jallavik.DataObjects.Library

Namespace UI.Controls

    ''' <summary>
    ''' Implements the tool-window editing contract (IsEnabled) and the reference-selection contract
    ''' typed on docFTVRSchedaARCampoRow. The host drives the control only through these members:
    ''' ReferenceForm, SelectedRow, OnEnableControl, OnRefreshControl and IsControlRefreshed.
    ''' </summary>
    Friend Class ucCampoPEREditingControl
        Inherits UserControl
        Implements IWinManagerToolWindowEditingControl
        Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow)

        ''' <summary>
        ''' La factory usata dal controllo
        ''' </summary>
        Public Property Factory As DataObjectFactory
            Get
                Return cFactory
            End Get

            Protected Set(value As DataObjectFactory)
                cFactory = value
            End Set
        End Property
        ''' <summary>
        ''' Set from the host's "Factory" extra parameter in the ReferenceForm setter. It is passed
        ''' to DataObjectFactoryAssistant.Instance on every collection sync, so it must be assigned
        ''' before any sync runs.
        ''' </summary>
        Private cFactory As DataObjectFactory

        ''' <summary>
        ''' Il dataset esterno (da cui recuperare i pericoli alla ricerca)
        ''' </summary>
        ''' <remarks>
        ''' Per sincronizzare tutto il dataset pericoli sulla raccolta corrente (la seconda domanda dopo la prima è sempre già sincronizzata) il seguente
        ''' codice SQL è adeguato:
        ''' <code>
        '''   -- Raccolta aperta sul documento corrente
        '''   Declare @Raccolta Char(3) = 'DPE'
        '''   Declare @Documento varchar(100) = 'OPE-FAT-SP1-FAC-PFA'
        ''' 
        '''   -- Localizzazione del documento corrente: 
        '''   Declare @LocalizzazioneDocumento varchar(2) = 'IT'
        '''   Declare @LocalizzazioneDocumentoReplica varchar(2) =Case @LocalizzazioneDocumento When 'IT' Then '' Else @LocalizzazioneDocumento End
        ''' 
        '''   Select * from dbo.norPericolo Where ((Localizzazione = @LocalizzazioneDocumento) or ( @LocalizzazioneDocumentoReplica is null and ((Localizzazione ='IT') or (Localizzazione is null))) or (Localizzazione ='EN' )) and GUIDP_norPericoloMaster In ( Select GUID_norPericolo From dbo.relARCampoPericolo Where (GUID_docFTVRSchedaARCampo In (Select GUID From dbo.docFTVRSchedaARCampo Where (GruppoTematico = @Raccolta) And (Documento <> @Documento))))
        ''' </code>
        ''' O più semplicemente:
        ''' <code>
        ''' Select * 
        ''' From dbo.norPericolo 
        ''' Where ((Localizzazione is Null) or (Localizzazione ='IT') or (Localizzazione ='EN')) 
        '''	 and GUIDP_norPericoloMaster In ( Select GUID_norPericolo 
        '''								 From dbo.relARCampoPericolo 
        '''								 Where (GUID_docFTVRSchedaARCampo In (Select GUID 
        '''														From dbo.docFTVRSchedaARCampo 
        '''														Where (GruppoTematico = 'DSI'))
        '''									)
        '''  )
        ''' </code>
        ''' dove 'DSI' è il codice della raccolta corrente e Localizzazione = 'IT'
        ''' </remarks>
        Public Overloads Property DataSourceReference As DataSet Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).DataSourceReference
            Get
                Return dsDataSourceReference
            End Get

            Protected Set(value As DataSet)
                ' The reference comparison means that assigning the same dataset again neither
                ' re-initializes grdSelection nor clears IsControlRefreshed.
                If (dsDataSourceReference IsNot value) Then

                    ' Memorizza
                    dsDataSourceReference = value

                    ' Aggiorna
                    If (dsDataSourceReference IsNot Nothing) Then

                        ' Binds grdSelection to the norPericolo table of the reference dataset
                        ' with a filter that keeps only rows whose GUID is null. That filter stays
                        ' in place until ApplyFilterSelection replaces it with the GUIDs linked to
                        ' SelectedRow.
                        grdSelection.Init(dsDataSourceReference, "norPericolo", " GUID IS NULL ")
                        ' The custom title is installed only when column 1 exists and already has
                        ' a group-title converter. Otherwise the grid keeps whatever group titles
                        ' it produces by itself.
                        If (grdSelection.AllColumns(1) IsNot Nothing) Then
                            With grdSelection.AllColumns(1)
                                If (.GroupKeyToTitleConverter IsNot Nothing) Then
                                    ' The delegate turns a null group key into a count of selected
                                    ' hazards (see grdSelection_GroupKeyToTitleConverter).
                                    Dim delConverter As BrightIdeasSoftware.GroupKeyToTitleConverterDelegate = AddressOf grdSelection_GroupKeyToTitleConverter
                                    .GroupKeyToTitleConverter = delConverter
                                End If
                            End With
                        End If

                    End If

                    ' Flag
                    IsControlRefreshed = False

                End If
            End Set
        End Property
        ''' <summary>
        ''' Holds the dataset as DataSet. ApplyFilterCollection casts it to cemfuDataSet when it
        ''' builds the exclusion list.
        ''' </summary>
        Private dsDataSourceReference As DataSet

        ''' <summary>
        ''' Il dataset esterno (da cui recuperare i pericoli alla ricerca)
        ''' </summary>
        Public Property DataSourceInternal As cemfuDataSet
            Get
                Return dsDataSourceInternal
            End Get

            Protected Set(value As cemfuDataSet)
                ' As with DataSourceReference, assigning the same instance again is ignored.
                If (dsDataSourceInternal IsNot value) Then

                    ' Memorizza
                    dsDataSourceInternal = value

                    ' Aggiorna
                    If (dsDataSourceInternal IsNot Nothing) Then

                        ' Binds the catalogue grid to the norPericolo table of the internal
                        ' dataset, initially filtered on a null GUID. Once a collection is synced,
                        ' ApplyFilterCollection replaces that filter with the catalogue filter.
                        grdCollection.Init(dsDataSourceInternal, "norPericolo", " GUID IS NULL ")

                    End If

                    ' Flag
                    IsControlRefreshed = False

                End If
            End Set
        End Property
        ''' <summary>
        ''' Receives hazards from SyncPericoliByRaccoltaAndLocale and the collection summary from
        ''' SyncRiepilogoRaccoltePericoli. Both grdCollection and the summary loops read from it.
        ''' </summary>
        Private dsDataSourceInternal As cemfuDataSet

        ''' <summary>
        ''' La localizzazione del documento corrente
        ''' </summary>
        Public Property LocalizzazioneDocumento As String
            Get
                Return sLocalizzazioneDocumento
            End Get

            Protected Set(value As String)
                ' The value is stored upper-cased with the invariant culture, so "it" becomes "IT"
                ' and matches the "IT"/"EN" branches in ApplyFilterCollection. The value must not
                ' be Nothing, because ToUpperInvariant is called on it directly.
                sLocalizzazioneDocumento = value.ToUpperInvariant
            End Set
        End Property
        ''' <summary>
        ''' Also passed unchanged as the locale argument of both factory-assistant sync calls.
        ''' </summary>
        Private sLocalizzazioneDocumento As String

        ''' <summary>
        ''' La raccolta attualmente sincronizzata con la raccolta corrente del documento in modifica
        ''' </summary>
        Public Overridable Property SelectedCollectionName As String
            Get

                ' An empty name means no collection filter, that is, all collections.
                Return sSelectedCollectionName
            End Get

            Protected Set(value As String)

                ' VB string comparison treats Nothing and "" as equal, so replacing "" with
                ' Nothing is not seen as a change. The button caption is rewritten only when the
                ' name really changes.
                If (value <> sSelectedCollectionName) Then

                    ' Aggiorna
                    If (String.IsNullOrEmpty(value)) Then
                        ' The caption goes through BaseApp.GetString, so the displayed text may be
                        ' localized.
                        buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
                    Else
                        buFilterCollection.Text = BaseApp.GetStringFormat("Raccolta: {0}", value)
                    End If

                    ' Memorizza
                    sSelectedCollectionName = value

                End If

            End Set

        End Property
        ''' <summary>
        ''' Starts empty, which matches the "all collections" caption set in
        ''' InitializeMoreComponent.
        ''' </summary>
        Private sSelectedCollectionName As String = String.Empty

        ''' <summary>
        ''' Il valore della raccolta di pericoli sincronizzata di default (evita di sincronizzare sempre il primo valore in lista)
        ''' </summary>
        Public Overridable Property DefaultCollectionName As String
            Get

                ' Read by OnRefreshControl on the first sync. It holds the first collection with
                ' hazards found by SyncCollectionList.
                Return sDefaultCollectionName
            End Get

            Protected Set(value As String)

                ' Has no change check. SyncCollectionList clears it when the drop-down has no
                ' collection items and sets it only while it is empty.
                sDefaultCollectionName = value

            End Set

        End Property
        Private sDefaultCollectionName As String = String.Empty

        ''' <summary>
        ''' Le raccolte attualmente sincronizzate con la raccolta corrente del documento in modifica
        ''' </summary>
        Default Public Overridable Property IsSyncCollection(sSelectedCollectionName As String) As Boolean
            Get

                ' The parameter shadows the sSelectedCollectionName field, so in both accessors
                ' the name refers to the argument, not to the current collection. The getter
                ' returns False when the list is Nothing or empty, and otherwise reports
                ' case-sensitive membership.
                Dim boIsSync As Boolean = False

                If Not (lisIsSyncCollection Is Nothing) Then
                    If (lisIsSyncCollection.Count > 0) Then

                        boIsSync = lisIsSyncCollection.Contains(sSelectedCollectionName)

                    End If
                End If

                Return boIsSync

            End Get
            Protected Set(value As Boolean)

                ' The setter has three paths. With no list, only True with a non-empty name
                ' creates one, and False is ignored. With a list and an empty name, the whole list
                ' is dropped whatever the value. Otherwise the name is added once or removed.
                If (lisIsSyncCollection Is Nothing) Then

                    If (value = True) Then
                        If Not (String.IsNullOrEmpty(sSelectedCollectionName)) Then

                            ' Example: from Nothing, ("A")=True then ("B")=True gives {A, B}, and
                            ' ("A")=False leaves {B}. Setting ("") to either value then resets
                            ' everything to Nothing, so every collection counts as unsynced again.
                            lisIsSyncCollection = New List(Of String) From _
                                {
                                    sSelectedCollectionName
                                }

                        End If
                    End If

                Else

                    If (String.IsNullOrEmpty(sSelectedCollectionName)) Then

                        ' Dropping the list makes OnRefreshControl take its first-sync path on the
                        ' next refresh.
                        lisIsSyncCollection.Clear()
                        lisIsSyncCollection = Nothing

                    Else

                        If (value = True) Then

                            If Not (lisIsSyncCollection.Contains(sSelectedCollectionName)) Then
                                lisIsSyncCollection.Add(sSelectedCollectionName)
                            End If

                        Else

                            If (lisIsSyncCollection.Contains(sSelectedCollectionName)) Then
                                lisIsSyncCollection.Remove(sSelectedCollectionName)
                            End If

                        End If

                    End If

                End If

            End Set
        End Property
        ''' <summary>
        ''' Nothing and an empty list are treated alike by the getter and by OnRefreshControl.
        ''' </summary>
        Private lisIsSyncCollection As List(Of String) = Nothing

        ''' <summary>
        ''' Se vero, il controllo è visibile, abilitato, inizializzato
        ''' </summary>
        ''' <remarks>
        ''' Per inizializzare più facilmente tendeziamo a disabilitare 
        ''' qualuntque piè che possa risultare inizializzato in modo invalido
        ''' </remarks>
        Public ReadOnly Property IsEnabled As Boolean Implements IWinManagerToolWindowEditingControl.IsEnabled
            Get

                ' The control is usable only when a row is selected, its Stato is not null and
                ' Stato starts with "RW" (StartsWith with the current culture). This gates
                ' OnEnableControl and the sync and filter work in OnRefreshControl.
                Return (SelectedRow IsNot Nothing) _
                   AndAlso (Not SelectedRow.IsStatoNull) _
                   AndAlso (SelectedRow.Stato.StartsWith("RW"))

            End Get
        End Property

        ''' <summary>
        ''' Effettua la sincronizzazione della collezione e la aggiunge se non già presente
        ''' </summary>
        ''' <param name="sNewSelectedCollectionName"></param>
        ''' <returns></returns>
        Public Function SyncByCollectionName(sNewSelectedCollectionName As String) As Boolean

            ' Inizializza il valore dei risultati
            Dim boReturn As Boolean = False

            Try

                ' A non-empty name loads just that collection, unless it is already synced. An
                ' empty name loads every collection listed in norPericoloGruppoView that is not
                ' yet synced, and then counts as success. On success the name becomes
                ' SelectedCollectionName, and ApplyFilterCollection's result becomes the return
                ' value.
                If Not (String.IsNullOrEmpty(sNewSelectedCollectionName)) Then

                    ' Forza la sincronizzazione dei pericoli
                    boReturn = Me.IsSyncCollection(sNewSelectedCollectionName)
                    ' An already synced collection is not reloaded. boReturn is then True, so
                    ' control goes straight to setting the selection and filtering.
                    If (boReturn = False) Then

                        ' Core
                        Using New clWaitCursor
                            ' Freeze is paired with Unfreeze in Try/Finally, so the grid is not
                            ' redrawn while the bound table fills and is always unfrozen, even
                            ' when the sync throws. The Using block scopes the wait cursor the
                            ' same way.
                            grdCollection.Freeze()
                            Try

                                ' The assistant fills DataSourceInternal with the hazards of that
                                ' collection and localization. The name is marked synced only when
                                ' the call returns True, so a failed load is retried on the next
                                ' request.
                                boReturn = DataObjectFactoryAssistant.Instance(Me.Factory).SyncPericoliByRaccoltaAndLocale(DataSourceInternal, sNewSelectedCollectionName, LocalizzazioneDocumento)
                                If (boReturn = True) Then
                                    Me.IsSyncCollection(sNewSelectedCollectionName) = True
                                End If

                            Finally
                                grdCollection.Unfreeze()
                            End Try
                        End Using

                    End If

                Else

                    ' Core
                    If (DataSourceInternal.norPericoloGruppoView.Rows.Count > 0) Then

                        Using New clWaitCursor
                            grdCollection.Freeze()
                            Try

                                ' Iterates the summary rows built by SyncCollectionList. If the
                                ' view is empty, nothing is loaded, yet the empty name still
                                ' becomes the selection and the filter is applied.
                                For Each rowGruppo As cemfuDataSet.norPericoloGruppoViewRow In DataSourceInternal.norPericoloGruppoView.Rows
                                    ' Imposta il valore del gruppo corrente
                                    Dim sNewSelectedCollectionNameSelf As String = If(rowGruppo.IsGruppoTematicoNull, String.Empty, rowGruppo.GruppoTematico)

                                    ' Forza la sincronizzazione dei pericoli
                                    If Not (String.IsNullOrEmpty(sNewSelectedCollectionNameSelf)) Then
                                        ' Each call's result overwrites boReturn, but boReturn is
                                        ' forced to True after the loop. A collection that failed
                                        ' stays unsynced, yet "all collections" is still selected.
                                        If (Me.IsSyncCollection(sNewSelectedCollectionNameSelf) = False) Then

                                            boReturn = DataObjectFactoryAssistant.Instance(Me.Factory).SyncPericoliByRaccoltaAndLocale(DataSourceInternal, sNewSelectedCollectionNameSelf, LocalizzazioneDocumento)
                                            If (boReturn = True) Then
                                                Me.IsSyncCollection(sNewSelectedCollectionNameSelf) = True
                                            End If

                                        End If
                                    End If
                                Next

                            Finally
                                grdCollection.Unfreeze()
                            End Try
                        End Using

                    End If

                    ' Flag finale
                    boReturn = True

                End If

                ' Post - processing
                If (boReturn = True) Then

                    ' Imposta il valore della raccolta corrente
                    Me.SelectedCollectionName = sNewSelectedCollectionName

                    ' Applica i filtri
                    boReturn = ApplyFilterCollection()

                End If

            Catch ex As Exception
                ' Any exception, such as DataSourceInternal being Nothing in the empty-name
                ' branch, is logged through the global logger instead of reaching the menu click
                ' or refresh that called this function. In that case the result is False.
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

            End Try

            ' Callers that ignore the result, such as the menu click and OnRefreshControl, leave
            ' failures visible only in the log.
            Return boReturn

        End Function

        ''' <summary>
        ''' Sincronizza la lista delle raccolte su cui è possibile sincronizzare
        ''' </summary>
        ''' <returns></returns>
        Public Function SyncCollectionList() As Boolean

            ' Inizializza il valore dei risultati
            Dim boReturn As Boolean = False

            ' Maps each existing collection menu item by Name. Every entry still in the map after
            ' the refresh loop has no matching collection any more and is removed from the
            ' drop-down.
            Dim dicMNUs As Dictionary(Of String, ToolStripMenuItem)

            Try

                ' Crea la lista di appoggio dei menu esistenti
                dicMNUs = New Dictionary(Of String, ToolStripMenuItem)

                ' Refresh dei filtri raccolte
                Dim sMNUNamePrefix As String = "mnuRaccoltaPericoli"
                ' Only items whose Name starts with the prefix are collected, so other drop-down
                ' items are neither relabelled nor removed.
                For Each tobCurrent As ToolStripItem In buFilterCollection.DropDownItems
                    If (TypeOf tobCurrent Is ToolStripMenuItem) AndAlso (tobCurrent.Name.StartsWith(sMNUNamePrefix)) Then
                        ' A duplicate Name would make Add throw, and the whole refresh would then
                        ' return False. Names are built as prefix plus collection, so each
                        ' collection has one item.
                        dicMNUs.Add(tobCurrent.Name, tobCurrent)
                    End If
                Next

                ' Reset del default
                If (dicMNUs.Count = 0) Then
                    ' When no collection items exist yet, the default is cleared so that the loop
                    ' below picks the first collection that has hazards.
                    Me.DefaultCollectionName = String.Empty
                End If

                ' Sincronizza le raccolte totali disponibili
                '(cerca tutti i pericoli del catalogo che sono vigenti in questo momento)
                ' Riepilogo della raccolta (gruppi tematici)
                If DataObjectFactoryAssistant.Instance(Me.Factory).SyncRiepilogoRaccoltePericoli(DataSourceInternal, LocalizzazioneDocumento) AndAlso (DataSourceInternal.norPericoloGruppoView.Rows.Count > 0) Then

                    ' Runs only if the summary call succeeds and returns rows. Otherwise every
                    ' existing collection item stays in dicMNUs and is removed further down.
                    For Each rowGruppo As cemfuDataSet.norPericoloGruppoViewRow In DataSourceInternal.norPericoloGruppoView.Rows

                        ' A null GruppoTematico becomes empty and a null total becomes 0. Rows
                        ' with either value get no menu item and cannot become the default.
                        Dim sCollection As String = If(rowGruppo.IsGruppoTematicoNull, String.Empty, rowGruppo.GruppoTematico)
                        Dim nTotaleCollection As Integer = If(rowGruppo.IsTotalePericoliNull, 0, rowGruppo.TotalePericoli)
                        If (Not String.IsNullOrEmpty(sCollection)) AndAlso (nTotaleCollection > 0) Then

                            ' Example: collection "A" with 3 hazards gets the name
                            ' "mnuRaccoltaPericoliA" and the text "A (3 pericoli)", and with 1
                            ' hazard the text "A (1 pericolo)". Both formats go through
                            ' BaseApp.GetStringFormat, so the text may be localized.
                            Dim sMNUName = String.Concat(sMNUNamePrefix, sCollection)
                            Dim sMNUText = BaseApp.GetStringFormat(If(nTotaleCollection = 1, "{0} ({1} pericolo)", "{0} ({1} pericoli)"), sCollection, nTotaleCollection)

                            ' Cerca il controllo dell'aggiornamento catalogo per il gruppo
                            Dim mnuButton As ToolStripMenuItem = Nothing
                            ' TryGetValue both finds an existing item and hands it back in
                            ' mnuButton, so the code below works on one reference for new and
                            ' existing items alike.
                            If Not (dicMNUs.TryGetValue(sMNUName, mnuButton)) Then

                                ' Il pulsante del pericolo non è presente, aggiungilo
                                mnuButton = New ToolStripMenuItem(sMNUText, Nothing, New EventHandler(AddressOf mnuFilterCollectionAll_Click), sMNUName)
                                ' The Tag carries the raw collection name, which
                                ' mnuFilterCollectionAll_Click reads back to choose what to sync.
                                ' The Click handler is attached through the constructor, so it
                                ' must be detached explicitly when the item is dropped.
                                mnuButton.Tag = sCollection
                                buFilterCollection.DropDownItems.Add(mnuButton)

                            Else

                                ' A changed label means the hazard count for the collection
                                ' changed. The collection is marked unsynced so that the next
                                ' SyncByCollectionName reloads it.
                                If (sMNUText <> mnuButton.Text) Then
                                    mnuButton.Text = sMNUText
                                    Me.IsSyncCollection(sCollection) = False
                                End If

                                ' Rimuove il controllo aggiornato dalla lista
                                dicMNUs.Remove(sMNUName)

                            End If

                            ' Rileva il pericolo di default
                            If String.IsNullOrEmpty(Me.DefaultCollectionName) Then
                                ' The first qualifying collection in view order becomes the
                                ' default, and only while no default is set.
                                Me.DefaultCollectionName = sCollection
                            End If

                            ' La raccolta è attualmente aperta?
                            mnuButton.Checked = (sCollection = Me.SelectedCollectionName)

                        End If

                    Next

                End If

                ' Rimozione dei control aperti
                If (dicMNUs.Values.Count > 0) Then
                    ' Stale items are taken out of the drop-down and their Click handler is
                    ' detached. Setting the loop variable to Nothing clears only that local
                    ' reference.
                    For Each mnuCurrent As ToolStripMenuItem In dicMNUs.Values
                        If (buFilterCollection.DropDownItems.Contains(mnuCurrent)) Then
                            buFilterCollection.DropDownItems.Remove(mnuCurrent)
                            RemoveHandler mnuCurrent.Click, AddressOf mnuFilterCollectionAll_Click
                            mnuCurrent = Nothing
                        End If
                    Next
                End If

                ' Reset dell'array
                dicMNUs.Clear()

                ' Flag finale di ritorno
                boReturn = True

            Catch ex As Exception
                ' A failure part-way through can leave the drop-down partly rebuilt. The error is
                ' logged and False is returned.
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

            End Try

            Return boReturn

        End Function

        ''' <summary>
        ''' Applica il filtro su cui è selezionato un controllo
        ''' </summary>
        ''' <returns></returns>
        Public Function ApplyFilterCollection() As Boolean

            ' Inizializza i risultati
            Dim boReturn As Boolean = False
            ' Builds a DataView RowFilter expression for grdCollection from four parts:
            ' localization, the type tab, the collection, and exclusion of hazards already linked
            ' to SelectedRow.
            Dim sbFilter As New Text.StringBuilder

            Try

                ' Sottofiltro: lo stato del pericolo
                Dim selectedTab = tabFilter.SelectedTab

                ' Il pericolo selezionato
                Dim rowsARCampoPericolo() As cemfuDataSet.relARCampoPericoloRow = If(SelectedRow Is Nothing, Nothing, SelectedRow.GetrelARCampoPericoloRows())

                ' La localizzazione del documento
                If (LocalizzazioneDocumento = "IT") _
                Then
                    ' Italian documents also show rows with a null Localizzazione, and English
                    ' documents show only 'EN'. Any other code shows its own rows plus the English
                    ' ones, so "DE" gives " (Localizzazione = 'DE' OR Localizzazione = 'EN' ) ".
                    sbFilter.Append(" (Localizzazione = 'IT' or Localizzazione is null) ")
                ElseIf (LocalizzazioneDocumento = "EN") _
                Then
                    sbFilter.Append(" (Localizzazione = 'EN' ) ")
                Else
                    ' Single quotes are doubled so that the value stays inside the RowFilter
                    ' string literal. For example, A'B becomes 'A''B'.
                    Dim sSanitizedLocalizzazione As String = If(LocalizzazioneDocumento Is Nothing, LocalizzazioneDocumento, LocalizzazioneDocumento.Replace("'", "''"))
                    sbFilter.AppendFormat(" (Localizzazione = '{0}' OR Localizzazione = 'EN' ) ", sSanitizedLocalizzazione)
                End If

                ' Il filtro di stato
                If (selectedTab Is P0) Then
                    ' Every tab requires Stato = 'CRE'. P0 excludes Tipo 'CAP', while P1, P2 and
                    ' P3 each keep a single Tipo. If none of the four tabs is selected, no state
                    ' clause is added, and the clause would then start without a leading AND being
                    ' needed.
                    sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo <> 'CAP')) ")
                ElseIf (selectedTab Is P1) Then
                    sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PER')) ")
                ElseIf (selectedTab Is P2) Then
                    sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PEV')) ")
                ElseIf (selectedTab Is P3) Then
                    sbFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'PES')) ")
                End If

                ' Il filtro di collezione
                If Not (String.IsNullOrEmpty(Me.SelectedCollectionName)) Then
                    ' The same quote doubling applies to the collection name. The clause is left
                    ' out when no collection is selected, so every collection shows.
                    Dim sSanitizedCollection As String = If(Me.SelectedCollectionName.Contains("'"), Me.SelectedCollectionName.Replace("'", "''"), Me.SelectedCollectionName)
                    sbFilter.AppendFormat(" AND (GruppoTematico = '{0}') ", sSanitizedCollection)
                End If

                ' Il filtro di ricerca
                ' Escludi quelli già selezionati dalla ricerca
                If (rowsARCampoPericolo IsNot Nothing) AndAlso (rowsARCampoPericolo.Length > 0) Then

                    ' Stays Nothing when no link of SelectedRow joins to a live reference hazard.
                    ' In that case no exclusion clause is appended.
                    Dim sbFilterSub As Text.StringBuilder = Nothing
                    Try

                        ' Joins the links of SelectedRow to the non-deleted norPericolo rows of
                        ' the reference dataset by GUID. The master GUID of each match, not the
                        ' linked row's own GUID, is what gets compared with the catalogue's GUID
                        ' column. The cast throws if DataSourceReference is not a cemfuDataSet,
                        ' and the query runs lazily inside the For Each.
                        Dim lisDisableGuids = From rel In rowsARCampoPericolo
                                              Join per In CType(Me.DataSourceReference, cemfuDataSet).norPericolo.Where(Function(rowPericolo) rowPericolo.RowState <> DataRowState.Deleted) On rel.GUID_norPericolo Equals per.GUID
                                              Select per.GUIDP_norPericoloMaster

                        ' Example: masters g1 and g2 give " GUID <> 'g1'  AND GUID <> 'g2' ". That
                        ' string is then wrapped as " AND (  ...  ) " and appended to the main
                        ' filter.
                        For Each guCurrent As Guid In lisDisableGuids
                            If (sbFilterSub Is Nothing) Then
                                sbFilterSub = New Text.StringBuilder(String.Format(" GUID <> '{0}' ", guCurrent.ToString))
                            Else
                                sbFilterSub.AppendFormat(" AND GUID <> '{0}' ", guCurrent.ToString)
                            End If
                        Next

                    Catch ex As Exception
                        ' On failure only the exclusion is dropped. The Finally block appends the
                        ' sub-filter only when it is complete, so the localization, tab and
                        ' collection clauses still apply.
                        sbFilterSub = Nothing
                        BaseApp.Current.GlobalLogger.Append(ex)
                    Finally
                        If (sbFilterSub IsNot Nothing) Then
                            sbFilter.AppendFormat(" AND ( {0} ) ", sbFilterSub.ToString)
                        End If
                    End Try

                End If

                ' Flag finale di ritorno
                boReturn = True

            Catch ex As Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                ' The filter is assigned only on success. After an exception the grid keeps its
                ' previous filter.
                If (boReturn = True) AndAlso (sbFilter IsNot Nothing) Then
                    grdCollection.BindingSourceFilter = sbFilter.ToString
                End If

            End Try

            ' Callers such as SyncByCollectionName pass this result on as their own.
            Return boReturn

        End Function

        ''' <summary>
        ''' Applica il filtro su cui è selezionato un controllo
        ''' </summary>
        ''' <returns></returns>
        Public Function ApplyFilterSelection() As Boolean

            ' Inizializza i risultati
            Dim boReturn As Boolean = False
            ' The filter for grdSelection is an OR of the linked norPericolo GUIDs of SelectedRow.
            ' With no selected row or no links, it is the null-GUID filter, which leaves the grid
            ' empty of linked rows.
            Dim sbFilter As Text.StringBuilder = Nothing

            Try

                ' Il pericolo selezionato
                Dim rowsARCampoPericolo() As cemfuDataSet.relARCampoPericoloRow = If(SelectedRow Is Nothing, Nothing, SelectedRow.GetrelARCampoPericoloRows())

                ' Filtro di selezione (by GUID)
                If (rowsARCampoPericolo IsNot Nothing) AndAlso (rowsARCampoPericolo.Length > 0) Then
                    For Each rowRelARCampoPericolo As cemfuDataSet.relARCampoPericoloRow In rowsARCampoPericolo
                        ' Uses the linked row's own GUID_norPericolo, unlike
                        ' ApplyFilterCollection, which uses the master GUID. Example: links l1 and
                        ' l2 give " GUID = 'l1'  OR GUID = 'l2' ".
                        Dim guGUID_norPericolo As Guid = rowRelARCampoPericolo.GUID_norPericolo
                        If (sbFilter Is Nothing) Then
                            sbFilter = New Text.StringBuilder(String.Format(" GUID = '{0}' ", guGUID_norPericolo.ToString))
                        Else
                            sbFilter.AppendFormat(" OR GUID = '{0}' ", guGUID_norPericolo.ToString)
                        End If
                    Next
                Else
                    sbFilter = New Text.StringBuilder(" GUID IS NULL ")
                End If

                ' Flag finale di ritorno
                boReturn = True

            Catch ex As Exception
                boReturn = False
                ' After an exception the grid falls back to the null-GUID filter. Unlike
                ' ApplyFilterCollection, the Finally block here always assigns a filter.
                sbFilter = New Text.StringBuilder(" GUID IS NULL ")
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally

                If (sbFilter IsNot Nothing) Then
                    grdSelection.BindingSourceFilter = sbFilter.ToString
                End If

            End Try

            Return boReturn

        End Function

        ''' <summary>
        ''' Aggiunge o rimuove i pericoli alla/dalla selezione
        ''' </summary>
        ''' <param name="boSelect">Selzione (Add) se True, deselezione (UnSelect) altrimenti</param>
        Protected Overridable Function OnSelectAndUnSelect(lisSelection As IList, boSelect As Boolean) As Boolean

            ' Inizializza il valore dei risultati
            Dim boReturn As Boolean = False

            ' Resolves the host that handles selection. That is ReferenceForm itself when it
            ' implements IWinManagerReferenceWindow, otherwise a tool window's
            ' CurrentMasterContent when that implements it. With neither, no command runs and the
            ' result is False.
            Try

                ' Chi gestisce la seleziuone ?
                Dim WinManagerReference As IWinManagerReferenceWindow = Nothing

                ' Recupera le interfacce della finestra superiore
                If (ReferenceForm IsNot Nothing) Then
                    If TypeOf ReferenceForm Is IWinManagerReferenceWindow Then
                        WinManagerReference = CType(ReferenceForm, IWinManagerReferenceWindow)
                    ElseIf TypeOf ReferenceForm Is IWinManagerToolWindow Then
                        Dim WinManagerTool As IWinManagerToolWindow = CType(ReferenceForm, IWinManagerToolWindow)
                        If (WinManagerTool.CurrentMasterContent IsNot Nothing) Then
                            If (TypeOf WinManagerTool.CurrentMasterContent Is IWinManagerReferenceWindow) Then
                                WinManagerReference = CType(WinManagerTool.CurrentMasterContent, IWinManagerReferenceWindow)
                            End If
                        End If
                    End If
                End If

                ' Lancia gli eventi SetReference o ResetReference (evento di ritorno)
                If (lisSelection IsNot Nothing) AndAlso (lisSelection.Count > 0) Then
                    If (WinManagerReference IsNot Nothing) Then

                        ' Recupero del comando
                        Dim del As EventHandler(Of EventArgs) = WinManagerReference.CommandDelegate(If(boSelect, "SelectMasterPericolo", "UnSelectShadowPericolo"))
                        ' "SelectMasterPericolo" is used for selecting and
                        ' "UnSelectShadowPericolo" for unselecting. If the host has no delegate
                        ' for the command, the result is False.
                        If (del IsNot Nothing) Then

                            Dim intCount As Integer = 0

                            ' Effettua la creazione di ogni documento per ogni riga selezionata
                            Using New clWaitCursor
                                ' Only DataRowView items that wrap a norPericoloRow are forwarded.
                                ' Anything else is skipped without counting.
                                For Each rowCurrent As Object In lisSelection
                                    If ((rowCurrent IsNot Nothing) AndAlso (TypeOf rowCurrent Is DataRowView)) Then
                                        Dim row As DataRow = CType(rowCurrent, DataRowView).Row
                                        If (row IsNot Nothing) AndAlso (TypeOf row Is cemfuDataSet.norPericoloRow) Then

                                            Dim rowSelection As cemfuDataSet.norPericoloRow = CType(row, cemfuDataSet.norPericoloRow)
                                            Dim e As New CancelEventArgs(Of cemfuDataSet.norPericoloRow)(rowSelection)
                                            ' Cancel is preset to True, so the handler must set it
                                            ' to False to report success. If it stays True, the
                                            ' loop stops at that row. The sender passed to the
                                            ' delegate is SelectedRow, not this control.
                                            e.Cancel = True

                                            ' Lancia gli eventi di selezione al winmanager, notando che l'evento ritorna l'azione riuscita in O.Cancel
                                            del(SelectedRow, e)

                                            ' Tente di effettuare il processo soltanto se autorizzato
                                            ' O.Cancel = False -> Impedisce di uscire, ma blocca l'azione
                                            If (e.Cancel = True) Then
                                                ' Rows handled before the rejected one remain
                                                ' counted. For example, with 3 rows and the second
                                                ' rejected, intCount is 1 and the result is True.
                                                Exit For
                                            End If

                                            ' Modifiche sul catalogo apportate
                                            intCount += 1

                                        End If
                                    End If
                                Next

                            End Using

                            ' Definizione del valore di ritorno
                            boReturn = (intCount > 0)

                        End If

                    End If
                End If

            Catch ex As Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                ' Success clears IsControlRefreshed. Every caller then runs OnRefreshControl,
                ' which sets the flag again when that refresh succeeds.
                If (boReturn = True) Then
                    Me.IsControlRefreshed = False
                End If

            End Try

            Return boReturn

        End Function

        ''' <summary>
        ''' The catalogue accepts drops only from grdSelection, and only as a Move. Dropping linked
        ''' rows here unlinks them.
        ''' </summary>
        Private Sub grdCollection_ModelCanDrop(sender As Object, e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCollection.ModelCanDrop

            If (e.SourceListView Is grdSelection) AndAlso ((e.SourceModels IsNot Nothing) AndAlso (e.SourceModels.Count > 0)) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

        End Sub

        Private Sub grdCollection_ModelDropped(sender As Object, e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCollection.ModelDropped

            ' Dropping onto the catalogue means unselect (boSelect False). On failure,
            ' EventMan.Display is called instead of refreshing.
            If OnSelectAndUnSelect(e.SourceModels, False) Then

                ' Refresh
                OnRefreshControl()

            Else
                BaseApp.Current.EventMan.Display()
            End If

        End Sub

        ''' <summary>
        ''' Double-clicking catalogue rows links every selected row.
        ''' </summary>
        Private Sub grdCollection_DoubleClick(sender As Object, e As EventArgs) Handles grdCollection.DoubleClick

            If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then

                OnRefreshControl()

            Else
                BaseApp.Current.EventMan.Display()
            End If

        End Sub

        Private Sub grdCollection_KeyUp(sender As Object, e As KeyEventArgs) Handles grdCollection.KeyUp

            ' Space or Enter trigger selection. Handled is set before the command runs, whatever
            ' the outcome.
            If (e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter) Then
                e.Handled = True
                If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then

                    OnRefreshControl()

                Else
                    BaseApp.Current.EventMan.Display()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Handles both GotFocus and SelectionChanged. buSelect is enabled only with a selected
        ''' row, a focused catalogue grid and at least one selected item.
        ''' </summary>
        Private Sub grdCollection_GotFocus(sender As Object, e As EventArgs) Handles grdCollection.GotFocus, grdCollection.SelectionChanged

            Dim boEnabled As Boolean = (SelectedRow IsNot Nothing) AndAlso (grdCollection.Focused) AndAlso
                                       (grdCollection.SelectedObjects IsNot Nothing) AndAlso (grdCollection.SelectedObjects.Count > 0)

            ' Aggiornamento dei comandi
            buSelect.Enabled = boEnabled

        End Sub

        ''' <summary>
        ''' Leaving the catalogue grid always disables buSelect, so the button never acts on a list
        ''' without focus.
        ''' </summary>
        Private Sub grdCollection_LostFocus(sender As Object, e As EventArgs) Handles grdCollection.LostFocus

            ' Aggiornamento dei comandi
            buSelect.Enabled = False

        End Sub

        ''' <summary>
        ''' The selection grid accepts drops only from the catalogue, shown as a Link effect.
        ''' Dropping here links the rows.
        ''' </summary>
        Private Sub grdSelection_ModelCanDrop(sender As Object, e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdSelection.ModelCanDrop

            If (e.SourceListView Is grdCollection) AndAlso ((e.SourceModels IsNot Nothing) AndAlso (e.SourceModels.Count > 0)) Then
                e.Effect = DragDropEffects.Link
            Else
                e.Effect = DragDropEffects.None
            End If

        End Sub

        Private Sub grdSelection_ModelDropped(sender As Object, e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdSelection.ModelDropped

            ' Dropping onto the selection grid means select (boSelect True).
            If OnSelectAndUnSelect(e.SourceModels, True) Then

                ' Refresh
                OnRefreshControl()

            Else
                BaseApp.Current.EventMan.Display()
            End If

        End Sub

        ''' <summary>
        ''' Double-clicking linked rows unlinks every selected one.
        ''' </summary>
        Private Sub grdSelection_DoubleClick(sender As Object, e As EventArgs) Handles grdSelection.DoubleClick

            If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then

                OnRefreshControl()

            Else
                BaseApp.Current.EventMan.Display()
            End If

        End Sub

        Private Sub grdSelection_KeyUp(sender As Object, e As KeyEventArgs) Handles grdSelection.KeyUp

            ' Same keys as the catalogue grid, but here they unlink the selection.
            If (e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter) Then
                e.Handled = True
                If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then

                    OnRefreshControl()

                Else
                    BaseApp.Current.EventMan.Display()
                End If
            End If

        End Sub

        Private Sub grdSelection_GotFocus(sender As Object, e As EventArgs) Handles grdSelection.GotFocus, grdSelection.SelectionChanged

            ' Mirrors the catalogue rule for buUnSelect, evaluated on grdSelection.
            Dim boEnabled As Boolean = (SelectedRow IsNot Nothing) AndAlso (grdSelection.Focused) AndAlso
                                       (grdSelection.SelectedObjects IsNot Nothing) AndAlso (grdSelection.SelectedObjects.Count > 0)

            ' Aggiornamento dei comandi
            buUnSelect.Enabled = boEnabled

        End Sub

        Private Sub grdSelection_LostFocus(sender As Object, e As EventArgs) Handles grdSelection.LostFocus

            ' Aggiornamento dei comandi
            buUnSelect.Enabled = False

        End Sub

        ''' <summary>
        ''' A key for which BaseApp.IsNull is true gets a title built from grdSelection.Items.Count:
        ''' exactly 1 gives the singular text, and 4 gives "4 pericoli selezionati". Other keys show
        ''' their ToString. Any exception yields an empty title.
        ''' </summary>
        Private Function grdSelection_GroupKeyToTitleConverter(groupKey As Object) As String

            Dim sReturn As String = String.Empty

            Try
                If BaseApp.IsNull(groupKey) Then

                    If (grdSelection.Items.Count = 1) Then
                        sReturn = BaseApp.GetString("1 pericolo selezionato")
                    Else
                        sReturn = BaseApp.GetStringFormat("{0} pericoli selezionati", CType(grdSelection.Items.Count, Object))
                    End If

                Else
                    sReturn = groupKey.ToString
                End If
            Catch ex As Exception
                sReturn = String.Empty
            End Try

            Return sReturn

        End Function

        ''' <summary>
        ''' Links the catalogue selection. Focus goes back to the catalogue grid afterwards,
        ''' whatever the outcome.
        ''' </summary>
        Private Sub buSelect_Click(sender As Object, e As EventArgs) Handles buSelect.Click

            If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then

                OnRefreshControl()

            Else
                BaseApp.Current.EventMan.Display()
            End If
            grdCollection.Focus()

        End Sub

        ''' <summary>
        ''' Unlinks the selection-grid selection, then returns focus to that grid.
        ''' </summary>
        Private Sub buUnSelect_Click(sender As Object, e As EventArgs) Handles buUnSelect.Click

            If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then

                OnRefreshControl()

            Else
                BaseApp.Current.EventMan.Display()
            End If
            grdSelection.Focus()

        End Sub

        ''' <summary>
        ''' The collection menu is rebuilt each time it opens, so items and counts reflect the
        ''' summary as it stands then.
        ''' </summary>
        Private Sub buFilterCollection_DropDownOpening(sender As Object, e As EventArgs) Handles buFilterCollection.DropDownOpening

            ' Refresh della lista delle collezioni
            SyncCollectionList()

        End Sub

        ''' <summary>
        ''' One handler serves the "all" item and every collection item. A Nothing Tag becomes an
        ''' empty name, which loads every unsynced collection and removes the collection filter. The
        ''' sync result is ignored here.
        ''' </summary>
        Private Sub mnuFilterCollectionAll_Click(sender As Object, e As EventArgs) Handles mnuFilterCollectionAll.Click

            ' Recupera il gruppo da sincronizzare (tramite tag sul mnu)
            Dim mnuSender As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim sNewSelectedCollectionName As String = If(mnuSender.Tag Is Nothing, String.Empty, mnuSender.Tag.ToString)

            ' Sincronizza la raccolta di pericoli scelta
            SyncByCollectionName(sNewSelectedCollectionName)

        End Sub

        ''' <summary>
        ''' Changing the tab only rebuilds the catalogue filter and reloads no data.
        ''' </summary>
        Private Sub TabFilter_SelectedTabChanged(sender As Object, e As Tabs.SelectedTabChangedEventArgs) Handles tabFilter.SelectedTabChanged

            ' Applica il filtro
            ApplyFilterCollection()

        End Sub

        ''' <summary>
        ''' Costruttore
        ''' </summary>
        Public Sub New()
            ' InitializeMoreComponent is skipped in design mode, so the extra setup runs only at
            ' run time.
            MyBase.New()

            ' Questa chiamata è richiesta da Progettazione Windows Form.
            InitializeComponent()

            ' Aggiunge qualunque inizializzazione dopo la chiamata a InitializeComponent()
            If Not (BaseApp.DesignMode) Then
                InitializeMoreComponent()
            End If

        End Sub

        ''' <summary>
        ''' L'estensore dello splitter principale
        ''' </summary>
        Private cMainSplitExtender As SplitContainerExtender.clSplitContainerExtender

        ''' <summary>
        ''' Inizializza i costrutti in modo indipendente dalla designer surface
        ''' </summary>
        Private Function InitializeMoreComponent() As Boolean

            ' Inizializza la risposta
            Dim boReturn As Boolean = False

            ' Layout is suspended and resumed in Try/Finally, so it resumes even if a resource
            ' lookup throws.
            Me.SuspendLayout()
            Try

                ' Resource dei controlli dell'applicazione
                P0.Text = BaseApp.GetString("Tutti")
                P0.ToolTipText = BaseApp.GetString("Mostra tutti i pericoli, gli eventi e le situazioni pericolose in vigore per la raccolta selezionata")

                P1.Text = BaseApp.GetString("Pericoli")
                P1.ToolTipText = BaseApp.GetString("Mostra tutti i pericoli in vigore")

                P2.Text = BaseApp.GetString("Eventi pericolosi")
                P2.ToolTipText = BaseApp.GetString("Mostra tutti gli eventi pericolosi in vigore")

                P3.Text = BaseApp.GetString("Situazioni pericolose")
                P3.ToolTipText = BaseApp.GetString("Mostra tutte le situazioni pericolose in vigore")

                buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
                mnuFilterCollectionAll.Text = BaseApp.GetString("Tutte le raccolte")

                grdCollection.EmptyListMsg = BaseApp.GetString("Nessun pericolo risponde ai criteri di filtro")

                labJunk01.Text = String.Concat(BaseApp.GetString("Pericoli selezionati"), ":")
                grdSelection.EmptyListMsg = BaseApp.GetString("Nessun pericolo selezionato")

                buSelect.Text = String.Concat(BaseApp.GetString("Seleziona pericolo"), "...")
                buSelect.ToolTipText = BaseApp.GetString("Aggiunge il pericolo alla selezione")

                buUnSelect.Text = BaseApp.GetString("Rimuovi selezionato")
                buUnSelect.ToolTipText = BaseApp.GetString("Rimuove il pericolo dalla selezione")

                ' Definisce le griglie
                grdCollection.View = View.Tile
                ' Both grids use tile view with multi-select, and act as simple drag sources and
                ' drop sinks. The ModelCanDrop and ModelDropped handlers depend on this setup.
                grdCollection.HideSelection = True
                grdCollection.MultiSelect = True
                grdCollection.IsSimpleDragSource = True
                grdCollection.IsSimpleDropSink = True

                grdSelection.View = View.Tile
                grdSelection.HideSelection = True
                grdSelection.MultiSelect = True
                grdSelection.IsSimpleDragSource = True
                grdSelection.IsSimpleDropSink = True

                ' Inizializza lo splitter dei controlli di comando
                cMainSplitExtender = New SplitContainerExtender.clSplitContainerExtender(panMain)
                ' The tab strip is docked on top of the catalogue in the main panel, and the
                ' selection grid fills the detail panel. OnEnableControl collapses Panel1 to hide
                ' the catalogue side.
                cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(tabFilter)
                cMainSplitExtender.MainPanel.InnerControl = grdCollection
                cMainSplitExtender.DetailPanel.InnerControl = grdSelection
                cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun pericolo selezionato")

                ' Stile
                BaseApp.FixDefaultFont(Me.Controls)

                ' Flag di ritorna
                boReturn = True

            Catch ex As Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                ' ResumeLayout(False) defers layout, so PerformLayout then applies it once.
                Me.ResumeLayout(False)
                Me.PerformLayout()
            End Try

            Return boReturn

        End Function

#Region " Interfaccia dei controller "

        ''' <summary>
        ''' Il pericolo selezionato
        ''' </summary>
        Public Property SelectedRow As cemfuDataSet.docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRow
            Get

                Return rowSelectedARCampo

            End Get

            Set(value As cemfuDataSet.docFTVRSchedaARCampoRow)

                ' On a change, the setter only clears the refresh flag and raises
                ' SelectedARCampoChanged. It does not refilter, so the host must call
                ' OnRefreshControl.
                If (rowSelectedARCampo IsNot value) Then

                    ' Memorizza il record del campo selezionato
                    rowSelectedARCampo = value

                    ' Flag
                    IsControlRefreshed = False

                    ' Notifica il cambi del valore del campo
                    OnSelectedARCampoChanged(rowSelectedARCampo)

                End If

            End Set

        End Property
        Private rowSelectedARCampo As cemfuDataSet.docFTVRSchedaARCampoRow = Nothing

        Protected Friend Sub OnSelectedARCampoChanged(row As cemfuDataSet.docFTVRSchedaARCampoRow)
            ' The Events lookup skips building the arguments when nobody has subscribed.
            If Events("SelectedARCampoChanged") IsNot Nothing Then
                Dim e As New EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)(row)
                RaiseEvent SelectedARCampoChanged(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Lancia un evento sul cambio del pericolo selezionato
        ''' </summary>
        Public Custom Event SelectedARCampoChanged As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) _
            Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).SelectedRowChanged

            AddHandler(value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                ' Handlers live in the component's Events list under the "SelectedARCampoChanged"
                ' key. The first handler goes in through Events.AddHandler, and later ones are
                ' combined and stored back under the same key.
                Dim delCurrent As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If (delCurrent Is Nothing) Then
                    Me.Events.AddHandler("SelectedARCampoChanged", value)
                Else
                    Me.Events("SelectedARCampoChanged") = CType([Delegate].Combine(delCurrent, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                End If
            End AddHandler

            RemoveHandler(value As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                Dim delCurrent As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If (delCurrent Is Nothing) Then
                    Me.Events.RemoveHandler("SelectedARCampoChanged", value)
                Else
                    Me.Events("SelectedARCampoChanged") = CType([Delegate].Remove(delCurrent, value), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                End If
            End RemoveHandler

            RaiseEvent(sender As Object, e As EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow))
                ' Invokes the combined delegate once, and only if at least one handler is stored.
                Dim delCurrent As EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of cemfuDataSet.docFTVRSchedaARCampoRow)))
                If (delCurrent IsNot Nothing) Then
                    delCurrent.Invoke(sender, e)
                End If
            End RaiseEvent

        End Event

        ''' <summary>
        ''' Il form chiamante che apre la raccolta
        ''' </summary>
        Public Property ReferenceForm As Form Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).ReferenceForm
            Get
                Return frmReferenceForm
            End Get
            Set(value As Form)
                ' Assigning a different form clears the refresh flag. The host parameters below
                ' are read on every assignment, including a repeat of the same form.
                If (frmReferenceForm IsNot value) Then
                    frmReferenceForm = value
                    IsControlRefreshed = False
                End If

                If (frmReferenceForm IsNot Nothing) AndAlso (TypeOf frmReferenceForm Is IWinManagerToolWindow) Then
                    Dim WinManager As IWinManagerToolWindow = CType(frmReferenceForm, IWinManagerToolWindow)
                    ' Order matters. Factory is set first, then the two datasets, whose setters
                    ' initialize the grids, then the localization. The localization setter
                    ' upper-cases its value, so that parameter must not be Nothing.
                    Me.Factory = WinManager.ExtraParameters("Factory")
                    Me.DataSourceReference = WinManager.ExtraParameters("DataSource")
                    Me.DataSourceInternal = WinManager.ExtraParameters("DataSourceInternal")
                    Me.LocalizzazioneDocumento = CType(WinManager.ExtraParameters("LocalizzazioneDocumento"), String)
                End If
            End Set
        End Property
        Private frmReferenceForm As Form = Nothing

        ''' <summary>
        ''' Se vero, il controllo è dichiarato come aggiornabile
        ''' </summary>
        Public Property IsControlRefreshed As Boolean Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).IsControlRefreshed
            Get
                ' False after any change of form, row, dataset or successful (un)link, and set by
                ' OnRefreshControl to the outcome of its selection filter.
                Return Me.boControlRefreshed
            End Get
            Protected Set(value As Boolean)
                Me.boControlRefreshed = value
            End Set
        End Property
        Private boControlRefreshed As Boolean = False

        ''' <summary>
        ''' Abilita i controlli ma è influenzato dal valore [IsEnabled]
        ''' </summary>
        Public Function OnEnableControl(boEnabled As Boolean) As Boolean Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).OnEnableControl

            ' A request to enable is narrowed to IsEnabled, while a request to disable always
            ' disables. The returned value is the state actually applied.
            If (boEnabled = True) Then

                ' Il valore è vero quando il controllo è disponibile, altrimenti resta falso
                boEnabled = Me.IsEnabled

            End If

            ' Definisce il controllo in base a boEnableControl
            tabFilter.Visible = boEnabled
            grdCollection.Visible = boEnabled
            ' Collapsing Panel1 hides the catalogue side. The selection grid stays visible but
            ' disabled, and the two buttons also require focus and a non-empty selection.
            panMain.Panel1Collapsed = Not boEnabled
            grdSelection.Enabled = boEnabled
            buSelect.Enabled = boEnabled AndAlso grdCollection.Focused AndAlso grdCollection.SelectedObjects IsNot Nothing AndAlso (grdCollection.SelectedObjects.Count > 0)
            buUnSelect.Enabled = boEnabled AndAlso grdSelection.Focused AndAlso grdSelection.SelectedObjects IsNot Nothing AndAlso (grdSelection.SelectedObjects.Count > 0)
            labJunk01.Visible = boEnabled

            ' Valore di ritorno
            Return boEnabled

        End Function

        ''' <summary>
        ''' Effettua il refresh completo del controllo
        ''' </summary>
        Public Function OnRefreshControl() As Boolean Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARCampoRow).OnRefreshControl

            ' Refresh delle liste
            Dim boReturn As Boolean = False
            ' Applies the selection filter first. Then, if the control is enabled, it either
            ' performs the first sync or only refilters the catalogue. The return value and the
            ' refresh flag reflect only ApplyFilterSelection, and sync results are ignored.
            Try

                ' Aggiornamento delle liste di selezione
                boReturn = ApplyFilterSelection()

                ' Applica il filtro per la sincronizzazione dei pericoli
                If (Me.IsEnabled = True) Then
                    ' First-time example: with nothing synced and no default, SyncCollectionList
                    ' builds the menu and picks the first collection with hazards, and
                    ' SyncByCollectionName loads it. If no default is found, the empty name loads
                    ' every summarized collection instead.
                    If (lisIsSyncCollection Is Nothing) OrElse (lisIsSyncCollection.Count = 0) Then

                        ' Non ancora sincronizzato, tenta di recuperare un ricevuto di pericoli su cui sincronizzare
                        If (String.IsNullOrEmpty(Me.DefaultCollectionName)) Then
                            Me.SyncCollectionList()
                        End If
                        SyncByCollectionName(Me.DefaultCollectionName)

                    Else
                        ApplyFilterCollection()
                    End If
                End If

            Catch ex As Exception
                boReturn = False
                BaseApp.Current.GlobalLogger.Append(ex)

            Finally
                ' The flag is set in Finally, so even an exception leaves it at False.
                Me.IsControlRefreshed = boReturn
            End Try

            Return boReturn

        End Function

#End Region ' Interfaccia dei controller

    End Class

End Namespace
