' Lets the user link norCartello rows to the selected docFTVRSchedaARCampoRow by moving them
' between two grids. grdCollection lists candidates from DataSourceInternal, and grdSelection
' lists the rows already related through relARCampoCartello. Setting ReferenceForm to a tool
' window pulls the factory, both datasets and the locale from its ExtraParameters, so it must
' happen before OnRefreshControl or any sync call. A refresh rebuilds the grdSelection filter,
' then loads collections on demand through DataObjectFactoryAssistant and rebuilds the
' grdCollection filter. Drags, double-clicks, keys and buttons all go through OnSelectAndUnSelect,
' which runs a command on the reference window and refreshes on success.
Imports System.Runtime.CompilerServices
Imports System.Text

Imports BrightIdeasSoftware
Imports Jallavik.Framework
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.GridExtender
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.App
Imports Jallavik.Framework.App.BaseApp
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.DataObjects.Library

Namespace UI.Controls
Partial Public Class ucCampoCAREditingControl
    Inherits UserControl
    Implements IWinManagerToolWindowEditingControl
    Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow)

#Region "Proprietà pubbliche"

    ''' <summary>
    ''' Set only from ReferenceForm's setter; SyncByCollectionName and SyncCollectionList pass it to
    ''' DataObjectFactoryAssistant.Instance, so both need it set first.
    ''' </summary>
    Public Property Factory As DataObjectFactory
        Get
            Return cFactory
        End Get
        Protected Set(ByVal value As DataObjectFactory)
            cFactory = value
        End Set
    End Property

    ''' <summary>
    ''' Dataset whose norCartello table feeds grdSelection; ApplyFilterCollection also casts it to
    ''' cemfuDataSet to find master GUIDs. Assigning the same instance again does nothing at all.
    ''' </summary>
    Public Property DataSourceReference As DataSet
        Get
            Return dsDataSourceReference
        End Get
        Protected Set(ByVal value As DataSet)
            If (dsDataSourceReference IsNot value) Then
                dsDataSourceReference = value
                If (dsDataSourceReference IsNot Nothing) Then
                    'Init grid
                    grdSelection.Init(dsDataSourceReference, "norCartello", " GUID IS NULL ")

                    'Gestione evento di calcolo chiave di raggruppamento in traduzione titolo gruppo
                    Dim col As OLVColumn = grdSelection.AllColumns(1)
                    ' Targets the column at index 1. The handler is swapped in only when the
                    ' column already has a converter; a column without one keeps none.
                    If (col IsNot Nothing) Then
                        If (col.GroupKeyToTitleConverter IsNot Nothing) Then
                            Dim cDelegate As New GroupKeyToTitleConverterDelegate(AddressOf grdSelection_GroupKeyToTitleConverter)
                            col.GroupKeyToTitleConverter = cDelegate
                        End If
                    End If
                End If
                ' Any real change, including to Nothing, marks the control as not refreshed;
                ' OnRefreshControl sets the flag again from its own result.
                Me.IsControlRefreshed = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Supplies grdCollection and receives the rows loaded by the sync methods; its
    ''' norCartelloGruppoView table is the list of collections that drives the menu and the load-all
    ''' path.
    ''' </summary>
    Public Property DataSourceInternal As cemfuDataSet
        Get
            Return dsDataSourceInternal
        End Get
        Protected Set(ByVal value As cemfuDataSet)
            If (dsDataSourceInternal IsNot value) Then
                dsDataSourceInternal = value
                If (dsDataSourceInternal IsNot Nothing) Then
                    'Init grid
                    grdCollection.Init(dsDataSourceInternal, "norCartello", " GUID IS NULL ")
                End If
                Me.IsControlRefreshed = False
            End If
        End Set
    End Property

    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(ByVal value As String)
            ' Upper-casing lets ApplyFilterCollection compare against 'IT' and 'EN' exactly, so
            ' 'it' behaves like 'IT'. A Nothing value makes ToUpperInvariant throw.
            sLocalizzazioneDocumento = value.ToUpperInvariant
        End Set
    End Property

    ''' <summary>
    ''' Drives both the caption of buFilterCollection and the GruppoTematico term of
    ''' ApplyFilterCollection; empty means all collections.
    ''' </summary>
    Public Overridable Property SelectedCollectionName As String
        Get
            Return sSelectedCollectionName
        End Get
        Protected Set(ByVal sSelectedCollectionName As String)
            ' VB string equality treats Nothing and "" as equal, so switching between them leaves
            ' the caption untouched.
            If (sSelectedCollectionName = Me.sSelectedCollectionName) Then
                Return
            End If
            If (String.IsNullOrEmpty(sSelectedCollectionName)) Then
                Me.buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
            Else
                Me.buFilterCollection.Text = BaseApp.GetStringFormat("Raccolta: {0}", sSelectedCollectionName)
            End If
            Me.sSelectedCollectionName = sSelectedCollectionName
        End Set
    End Property

    ''' <summary>
    ''' SyncCollectionList fills it with the first listed collection that has rows; OnRefreshControl
    ''' loads it on the first refresh.
    ''' </summary>
    Public Overridable Property DefaultCollectionName As String
        Get
            Return sDefaultCollectionName
        End Get
        Protected Set(ByVal sDefaultCollectionName As String)
            Me.sDefaultCollectionName = sDefaultCollectionName
        End Set
    End Property

    ''' <summary>
    ''' Records which collection names have already been loaded into DataSourceInternal, so
    ''' SyncByCollectionName loads each one once. The getter returns False for any name while the
    ''' list is Nothing or empty.
    ''' </summary>
    Default Public Overridable Property IsSyncCollection(ByVal sSelectedCollectionName As String) As Boolean
        Get
            Dim boIsSyncCollection As Boolean = False
            If (lisIsSyncCollection IsNot Nothing) Then
                If (lisIsSyncCollection.Count > 0) Then
                    boIsSyncCollection = lisIsSyncCollection.Contains(sSelectedCollectionName)
                End If
            End If
            Return boIsSyncCollection
        End Get
        Protected Set(ByVal value As Boolean)
            ' Setter rules: with no list yet, True with a non-empty name creates it holding that
            ' name, and anything else does nothing. An empty or Nothing name discards the whole
            ' list, which sends OnRefreshControl back to loading the default. Otherwise True adds
            ' the name once and False removes it.
            If (lisIsSyncCollection Is Nothing) Then
                If (value AndAlso Not String.IsNullOrEmpty(sSelectedCollectionName)) Then
                    lisIsSyncCollection = New List(Of String) From {sSelectedCollectionName}
                End If
                Return
            End If
            If (String.IsNullOrEmpty(sSelectedCollectionName)) Then
                lisIsSyncCollection.Clear()
                lisIsSyncCollection = Nothing
                Return
            End If
            If (value) Then
                If (Not lisIsSyncCollection.Contains(sSelectedCollectionName)) Then
                    lisIsSyncCollection.Add(sSelectedCollectionName)
                End If
            ElseIf (lisIsSyncCollection.Contains(sSelectedCollectionName)) Then
                lisIsSyncCollection.Remove(sSelectedCollectionName)
            End If
        End Set
    End Property

    Public ReadOnly Property IsEnabled As Boolean
        Get
            ' True only when a row is selected and its Stato is non-null and starts with 'RW'. It
            ' gates OnEnableControl and the collection loading in OnRefreshControl.
            Return (Me.SelectedRow IsNot Nothing) AndAlso (Not Me.SelectedRow.IsStatoNull AndAlso Me.SelectedRow.Stato.StartsWith("RW"))
        End Get
    End Property

#End Region

#Region "Proprietà protette"

    Public Property SelectedRow As docFTVRSchedaARCampoRow
        Get
            Return rowSelectedARCampo
        End Get
        Set(ByVal value As docFTVRSchedaARCampoRow)
            If (rowSelectedARCampo IsNot value) Then
                ' A different row marks the control as not refreshed and raises
                ' SelectedARCampoChanged with the new row, which may be Nothing. Reassigning the
                ' same instance raises nothing.
                rowSelectedARCampo = value
                Me.IsControlRefreshed = False
                Me.OnSelectedARCampoChanged(rowSelectedARCampo)
            End If
        End Set
    End Property

#End Region

#Region "Events"

    'Declare an event delegate  
    Public Custom Event SelectedARCampoChanged As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow).SelectedARCampoChanged
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            ' Handlers live in the control's Events list under the key SelectedARCampoChanged. The
            ' first subscriber is added through AddHandler, and later ones are combined into the
            ' stored multicast delegate.
            Dim e As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = DirectCast(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            If (e Is Nothing) Then
                Me.Events.AddHandler("SelectedARCampoChanged", value)
            Else
                Me.Events("SelectedARCampoChanged") = [Delegate].Combine(e, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            ' Removal rewrites the stored delegate without the handler; once the last one is gone
            ' the entry holds Nothing, so raising becomes a no-op.
            Dim e As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = DirectCast(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            If (e Is Nothing) Then
                Me.Events.RemoveHandler("SelectedARCampoChanged", value)
            Else
                Me.Events("SelectedARCampoChanged") = [Delegate].Remove(e, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of docFTVRSchedaARCampoRow))
            ' The delegate is read at raise time, so handlers added or removed since subscription
            ' are honoured, and nothing runs with no subscribers.
            Dim handler As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = DirectCast(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            If (handler IsNot Nothing) Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'Create an event At The Subclass level Raise
    Protected Friend Overloads Sub OnSelectedARCampoChanged(ByVal row As docFTVRSchedaARCampoRow)
        ' Skips creating the EventArgs when no handler is registered.
        If (Not (Events("SelectedARCampoChanged") Is Nothing)) Then
            Dim e As New EventArgs(Of docFTVRSchedaARCampoRow)(row)
            RaiseEvent SelectedARCampoChanged(Me, e)
        End If
    End Sub

#End Region

#Region "Inizializzazioni"

    ' Ridimensionatore del controllo secondario

    Public Sub New()
        ' Inizializzazione della procedura principale
        Me.InitializeComponent()

        ' Inizializzazione Controlli
        If (Not BaseApp.DesignMode) Then
            ' Skipped in design mode, so the designer does not run the string lookups, split setup
            ' or font fixing.
            Me.InitializeMoreComponent()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when all captions, grid options and the split layout are applied. An exception
    ''' is logged and yields False, and layout is resumed either way.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
        Dim boValue As Boolean = False

        ' Preparazione controlli Winforms
        Me.SuspendLayout()

        Try

            ' Captions come from GetString lookups; ApplyFilterCollection identifies these tabs by
            ' reference, not by their text.
            Me.P0.Text = GetString("Tutti")
            Me.P0.ToolTipText = GetString("Mostra tutti i cartelli in vigore per la raccolta selezionata")
            Me.P1.Text = GetString("Pericolo")
            Me.P1.ToolTipText = GetString("Mostra tutti i cartelli di pericolo in vigore")
            Me.P2.Text = GetString("Divieto")
            Me.P2.ToolTipText = GetString("Mostra tutti i cartelli di divieto in vigore")
            Me.P3.Text = GetString("Obbligo")
            Me.P3.ToolTipText = GetString("Mostra tutti i cartelli di obbligo in vigore")
            Me.P9.Text = GetString("Altri cartelli")
            Me.P9.ToolTipText = GetString("Mostra tutti i cartelli di altro tipo in vigore")

            ' Same lookup key that SelectedCollectionName uses for an empty name, so the caption
            ' matches before any collection is picked.
            Me.buFilterCollection.Text = GetString("Raccolta: tutte")
            Me.mnuFilterCollectionAll.Text = GetString("Tutte le raccolte")

            Me.grdCollection.EmptyListMsg = GetString("Nessun cartello risponde ai criteri di filtro")
            Me.labJunk01.Text = GetString("Cartelli selezionati") & ":"
            Me.grdSelection.EmptyListMsg = GetString("Nessun cartello selezionato")

            Me.buSelect.Text = (GetString("Seleziona cartello") & "...")
            Me.buSelect.ToolTipText = GetString("Aggiunge il cartello alla selezione")

            Me.buUnSelect.Text = GetString("Rimuovi selezionato")
            Me.buUnSelect.ToolTipText = GetString("Rimuove il cartello dalla selezione")

            ' -------------------------------------------------------------------------------
            ' Gestione Drag&Drop
            ' -------------------------------------------------------------------------------
            Me.grdCollection.View = View.Tile
            ' Both grids are drag sources and drop sinks with multi-select, so several rows can
            ' move at once; the ModelCanDrop handlers accept only drops coming from the other
            ' grid.
            Me.grdCollection.HideSelection = True
            Me.grdCollection.MultiSelect = True
            Me.grdCollection.IsSimpleDragSource = True 
            Me.grdCollection.IsSimpleDropSink = True
            Me.grdSelection.View = View.Tile
            Me.grdSelection.HideSelection = True
            Me.grdSelection.MultiSelect = True
            Me.grdSelection.IsSimpleDragSource = True 
            Me.grdSelection.IsSimpleDropSink = True

            ' -------------------------------------------------------------------------------
            ' Ridimensionatore del controllo secondario
            ' -------------------------------------------------------------------------------
            cMainSplitExtender = New clSplitContainerExtender(Me.panMain)
            ' tabFilter is docked as a top bar over grdCollection in the main panel, and
            ' grdSelection fills the detail panel; OnEnableControl later collapses panMain.Panel1
            ' to hide the candidates.
            cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(tabFilter)
            cMainSplitExtender.MainPanel.InnerControl = Me.grdCollection
            cMainSplitExtender.DetailPanel.InnerControl = Me.grdSelection
            cMainSplitExtender.DetailPanel.EmptyMessage = GetString("Nessun cartello selezionato")

            ' Azzeramento fonts
            FixDefaultFont(Me.Controls)

            ' Done
            boValue = True
        Catch ex As Exception
            boValue = False
            ' Failures are only logged here; the constructor ignores the return value.
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' ResumeLayout(False) followed by PerformLayout applies the deferred layout in one
            ' pass, even after a failure.
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

        Return boValue
    End Function

#End Region

#Region "Interfaccia IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow)"

    ''' <summary>
    ''' A different form marks the control as not refreshed. The tool-window values are re-read on
    ''' every assignment, including of the same form, and only a form implementing
    ''' IWinManagerToolWindow supplies them.
    ''' </summary>
    Public Property ReferenceForm As Form Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow).ReferenceForm
        Get
            Return frmReferenceForm
        End Get
        Set(ByVal value As Form)
            If (frmReferenceForm IsNot value) Then
                frmReferenceForm = value
                Me.IsControlRefreshed = False
            End If
            If (frmReferenceForm IsNot Nothing) Then
                If (TypeOf frmReferenceForm Is IWinManagerToolWindow) Then
                    Dim frmToolWindow As IWinManagerToolWindow = DirectCast(frmReferenceForm, IWinManagerToolWindow)
                    ' Each ExtraParameters value must already have the expected type, or
                    ' DirectCast throws out of this setter. The datasets go through their own
                    ' setters, which initialise the grids.
                    Me.Factory = DirectCast(frmToolWindow.ExtraParameters("Factory"), Jallavik.DataObjects.Library.DataObjectFactory)
                    Me.DataSourceReference = DirectCast(frmToolWindow.ExtraParameters("DataSource"), DataSet)
                    Me.DataSourceInternal = DirectCast(frmToolWindow.ExtraParameters("DataSourceInternal"), cemfuDataSet)
                    ' A Nothing locale makes the LocalizzazioneDocumento setter throw.
                    Me.LocalizzazioneDocumento = CStr(frmToolWindow.ExtraParameters("LocalizzazioneDocumento"))
                End If
            End If
        End Set
    End Property

#End Region

#Region "Interfaccia IWinManagerToolWindowEditingControl"

    Public Function OnEnableControl(ByVal boEnabled As Boolean) As Boolean Implements IWinManagerToolWindowEditingControl.OnEnable
        ' A request to enable is reduced to IsEnabled, so editing is possible only for a row whose
        ' Stato starts with 'RW'. The returned value is the effective state the host sees.
        If (boEnabled) Then
            boEnabled = Me.IsEnabled
        End If

        ' Gestione TAB e Griglia 
        Me.tabFilter.Visible = boEnabled
        Me.grdCollection.Visible = boEnabled
        ' When disabled, the candidate side is hidden and collapsed and grdSelection stays visible
        ' but disabled, so the linked rows can still be viewed.
        Me.panMain.Panel1Collapsed = Not boEnabled
        Me.grdSelection.Enabled = boEnabled

        ' Gestione bottoni
        Me.buSelect.Enabled = (boEnabled AndAlso grdCollection.Focused AndAlso (grdCollection.SelectedObjects IsNot Nothing) AndAlso (grdCollection.SelectedObjects.Count > 0))
        ' Each button starts enabled only when its grid has focus and a non-empty selection. The
        ' GotFocus, SelectionChanged and LostFocus handlers keep this current afterwards.
        Me.buUnSelect.Enabled = (boEnabled AndAlso grdSelection.Focused AndAlso (grdSelection.SelectedObjects IsNot Nothing) AndAlso (grdSelection.SelectedObjects.Count > 0))

        ' Gestione labels
        Me.labJunk01.Visible = boEnabled

        Return boEnabled
    End Function

    ' Determina se il controllo è Refreshed

    Public Property IsControlRefreshed As Boolean Implements IWinManagerToolWindowEditingControl.IsControlRefreshed
        Get
            Return boControlRefreshed
        End Get
        Protected Set(value As Boolean)
            boControlRefreshed = value
        End Set
    End Property

    ' Form di riferimento collegata al controllo

    Public Function OnRefreshControl() As Boolean Implements IWinManagerToolWindowEditingControl.OnRefresh
        ' Rebuilds grdSelection's filter first, so linked rows show even for a read-only row.
        ' IsControlRefreshed is set from the result in every case, including after an exception.
        Dim boRefreshed As Boolean = False

        Try
            ' Aggiorna dataset interno
            boRefreshed = Me.ApplyFilterSelection

            ' Collections load only for an editable row. On the first refresh an empty
            ' DefaultCollectionName is filled by SyncCollectionList and that collection is loaded.
            ' If the default is still empty, SyncByCollectionName takes its load-all path.
            If (Me.IsEnabled) Then
                ' Aggiorna solo se nessuna raccolta è già stata sincronizzata
                If (lisIsSyncCollection Is Nothing OrElse lisIsSyncCollection.Count = 0) Then
                    ' Aggiorna Raccolte
                    If (String.IsNullOrEmpty(Me.DefaultCollectionName)) Then
                        Me.SyncCollectionList()
                    End If
                    ' The result is ignored; SyncByCollectionName logs its own failures, so the
                    ' refresh result reflects only ApplyFilterSelection.
                    Me.SyncByCollectionName(Me.DefaultCollectionName)
                Else
                    ' Once any collection is loaded, later refreshes keep those rows and only
                    ' rebuild the filter, which also hides newly linked rows from grdCollection.
                    Me.ApplyFilterCollection()
                End If
            End If
        Catch ex As Exception
            boRefreshed = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.IsControlRefreshed = boRefreshed
        End Try

        Return boRefreshed
    End Function

#End Region

#Region "Metodi pubblici"

    ''' <summary>
    ''' Sincronizza i cartelli relativi ad una raccolta
    ''' </summary>
    ''' <param name="sNewSelectedCollectionName">Se stringa vuota o nullo sincronizza tutte le raccolte.</param>
    ''' <returns>True se l'operazione è riuscita</returns>
    Public Function SyncByCollectionName(ByVal sNewSelectedCollectionName As String) As Boolean
        ' For a name, it loads rows only if IsSyncCollection reports it as not loaded, and an
        ' already loaded name counts as success. For an empty name, it loads every unloaded
        ' collection in norCartelloGruppoView and always reports success. On success it stores the
        ' name and returns ApplyFilterCollection's result.
        Dim boValue As Boolean = False

        Try
            If (Not String.IsNullOrEmpty(sNewSelectedCollectionName)) Then
                ' Se already synced
                boValue = Me.IsSyncCollection(sNewSelectedCollectionName)
                If (Not boValue) Then
                    ' Creazione cartelli (e preview miniature)
                    Using New clWaitCursor
                        ' Freeze and Unfreeze bracket the load so the grid is not refreshed per
                        ' added row. Unfreeze sits in Finally, so the grid is unfrozen even when
                        ' the load throws.
                        grdCollection.Freeze()
                        Try
                            boValue = DataObjectFactoryAssistant.Instance(Me.Factory).SyncCartelliByRaccoltaAndLocale(Me.DataSourceInternal, sNewSelectedCollectionName, Me.LocalizzazioneDocumento)
                            If (boValue) Then
                                ' Only a successful load is recorded, so a failed collection is
                                ' retried on the next request.
                                Me.IsSyncCollection(sNewSelectedCollectionName) = True
                            End If
                        Finally
                            grdCollection.Unfreeze()
                        End Try
                    End Using
                End If
            Else
                If (DataSourceInternal.norCartelloGruppoView.Rows.Count > 0) Then
                    Using New clWaitCursor
                        grdCollection.Freeze()
                        Try
                            ' Null or empty GruppoTematico values are skipped. A failing
                            ' collection does not stop the loop; only its own flag stays unset.
                            For Each row As norCartelloGruppoViewRow In DataSourceInternal.norCartelloGruppoView.Rows
                                Dim sGruppoTematico As String = If(row.IsGruppoTematicoNull, String.Empty, row.GruppoTematico)
                                If (Not String.IsNullOrEmpty(sGruppoTematico)) Then
                                    If (Not Me.IsSyncCollection(sGruppoTematico)) Then
                                        boValue = DataObjectFactoryAssistant.Instance(Me.Factory).SyncCartelliByRaccoltaAndLocale(Me.DataSourceInternal, sGruppoTematico, Me.LocalizzazioneDocumento)
                                        If (boValue) Then
                                            Me.IsSyncCollection(sGruppoTematico) = True
                                        End If
                                    End If
                                End If
                            Next row
                        Finally
                            grdCollection.Unfreeze()
                        End Try
                    End Using
                End If
                ' The load-all path succeeds regardless of the individual loads, so the selection
                ' always switches to all collections.
                boValue = True
            End If
            If (boValue) Then
                ' An empty name restores the "all" caption and drops the GruppoTematico term from
                ' the filter.
                Me.SelectedCollectionName = sNewSelectedCollectionName
                boValue = Me.ApplyFilterCollection
            End If
        Catch ex As Exception
            boValue = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boValue
    End Function

    ''' <summary>
    ''' Sincronizza il contenuto del menu delle raccolte presenti con quelle iscritte nel campo.
    ''' </summary>
    Public Function SyncCollectionList() As Boolean
        ' Reconciles the collection items of buFilterCollection with norCartelloGruppoView.
        ' Existing items whose Name has the prefix are gathered, each collection still present is
        ' updated or added and taken out of the dictionary, and the items left over are removed.
        ' Returns True unless an exception is logged.
        Dim boValue As Boolean = False

        Try
            ' --------------------------------------------------
            ' Raccogliamo i menu delle raccolte già presenti
            ' --------------------------------------------------
            Dim dicRemovedCollections As New Dictionary(Of String, ToolStripMenuItem)
            Dim sMenuPrefix As String = "mnuRaccoltaCartelli"
            ' Cerca tutti i menu delle raccolte
            For Each mnu As ToolStripItem In Me.buFilterCollection.DropDownItems
                If (TypeOf mnu Is ToolStripMenuItem) Then
                    If (mnu.Name.StartsWith(sMenuPrefix)) Then
                        ' Keyed by item Name, which is the prefix plus the collection name. A
                        ' duplicate Name makes Add throw, and the whole sync then fails.
                        dicRemovedCollections.Add(mnu.Name, DirectCast(mnu, ToolStripMenuItem))
                    End If
                End If
            Next mnu

            If (dicRemovedCollections.Count = 0) Then
                ' With no collection items yet, the default is cleared so that the first
                ' collection found below becomes it.
                Me.DefaultCollectionName = String.Empty
            End If

            ' The menu is rebuilt only if the assistant refreshes the summary. If it reports
            ' failure, every existing collection item is removed below, because none was taken out
            ' of the dictionary.
            If (DataObjectFactoryAssistant.Instance(Me.Factory).SyncRiepilogoRaccolteCartelli(Me.DataSourceInternal, Me.LocalizzazioneDocumento)) Then
                If (DataSourceInternal.norCartelloGruppoView.Rows.Count > 0) Then
                    For Each row As norCartelloGruppoViewRow In DataSourceInternal.norCartelloGruppoView.Rows
                        Dim sGruppoTematico As String = If(row.IsGruppoTematicoNull, String.Empty, row.GruppoTematico)
                        Dim intTotaleCartelli As Integer = If(row.IsTotaleCartelliNull, 0, row.TotaleCartelli)
                        ' A collection with no name or a null or zero TotaleCartelli gets no item,
                        ' so an item whose count drops to zero is removed in the cleanup.
                        If (Not String.IsNullOrEmpty(sGruppoTematico) AndAlso intTotaleCartelli > 0) Then

                            Dim sCollectionItemName As String = sMenuPrefix & sGruppoTematico
                            ' Example: GruppoTematico "Base" with TotaleCartelli 3 gives the Name
                            ' "mnuRaccoltaCartelliBase" and text formatted from the plural pattern
                            ' with "Base" and 3. A count of exactly 1 uses the singular pattern.
                            Dim sCollectionItemText As String = BaseApp.GetStringFormat(If(intTotaleCartelli = 1, "{0} ({1} cartello)", "{0} ({1} cartelli)"), sGruppoTematico, intTotaleCartelli)
                            Dim mnuCollectionItem As ToolStripMenuItem = Nothing

                            If (Not dicRemovedCollections.TryGetValue(sCollectionItemName, mnuCollectionItem)) Then
                                'Aggiunge la voce di menu della raccolta
                                mnuCollectionItem = New ToolStripMenuItem(sCollectionItemText, Nothing, AddressOf Me.mnuFilterCollectionAll_Click, sCollectionItemName)
                                mnuCollectionItem.Tag = sGruppoTematico
                                Me.buFilterCollection.DropDownItems.Add(mnuCollectionItem)
                            Else
                                ' The name part of the text is fixed by the key, so a different
                                ' caption means the formatted count changed. The collection is
                                ' marked unloaded and the next SyncByCollectionName reloads it.
                                If (sCollectionItemText <> mnuCollectionItem.Text) Then
                                    mnuCollectionItem.Text = sCollectionItemText
                                    Me.IsSyncCollection(sGruppoTematico) = False
                                End If
                                ' Taking the entry out keeps this still-existing item from being
                                ' deleted in the cleanup step.
                                dicRemovedCollections.Remove(sCollectionItemName)
                            End If

                            If (String.IsNullOrEmpty(DefaultCollectionName)) Then
                                DefaultCollectionName = sGruppoTematico
                            End If
                            ' Only collection items get their check mark set here;
                            ' mnuFilterCollectionAll is left as it is.
                            mnuCollectionItem.Checked = (sGruppoTematico = Me.SelectedCollectionName)
                        End If
                    Next row
                End If
            End If

            ' --------------------------------------------------
            ' Rimuoviamo le raccolte che non esistono più
            ' --------------------------------------------------
            If (dicRemovedCollections.Values.Count > 0) Then
                ' Leftover items are detached from the menu and their shared click handler is
                ' unhooked.
                For Each mnuRemovedCollection As ToolStripMenuItem In dicRemovedCollections.Values
                    If (Me.buFilterCollection.DropDownItems.Contains(mnuRemovedCollection)) Then
                        Me.buFilterCollection.DropDownItems.Remove(mnuRemovedCollection)
                        RemoveHandler mnuRemovedCollection.Click, AddressOf Me.mnuFilterCollectionAll_Click
                        mnuRemovedCollection = Nothing
                    End If
                Next mnuRemovedCollection
            End If
            dicRemovedCollections.Clear()
            boValue = True
        Catch ex As Exception
            boValue = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boValue
    End Function


    ''' <summary>
    ''' Builds a filter expression for grdCollection from the locale, the selected tab, the selected
    ''' collection and an exclusion of rows already linked to SelectedRow. The filter is applied
    ''' only if building finishes; after an outer exception the previous filter stays in place.
    ''' </summary>
    Public Function ApplyFilterCollection() As Boolean
        Dim boValue As Boolean = False
        Dim sbFilterCollection As New StringBuilder

        Try
            ' 1) Sorgente stessa localizzazione, oppure IT, oppure EN
            ' SE la sorgente per la selezione non è la localizzazione del documento 
            ' possiamo mostrare solo i cartelli non localizzati
            If (Me.LocalizzazioneDocumento = "IT") Then
                ' For IT, rows with a null Localizzazione are also shown; EN accepts only EN rows.
                sbFilterCollection.Append(" (Localizzazione = 'IT' or Localizzazione is null) ")
            ElseIf (Me.LocalizzazioneDocumento = "EN") Then
                sbFilterCollection.Append(" (Localizzazione = 'EN' ) ")
            Else
                ' Any other locale also admits EN rows; for example 'DE' yields (Localizzazione =
                ' 'DE' OR Localizzazione = 'EN').
                sbFilterCollection.AppendFormat(" (Localizzazione = '{0}' OR Localizzazione = 'EN' ) ", Me.LocalizzazioneDocumento)
            End If

            ' Tipologie di cartelli
            Dim tabSelected As TabStripButton = Me.tabFilter.SelectedTab
            ' Tabs are matched by reference. Every tab requires Stato = 'CRE'; P0 excludes Tipo
            ' 'CAP' and each other tab requires a single Tipo. With no matching tab, no type term
            ' is added.
            If (tabSelected Is P0) Then
                sbFilterCollection.Append(" AND ((Stato = 'CRE') AND (Tipo <> 'CAP')) ")
            ElseIf (tabSelected Is P1) Then
                sbFilterCollection.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA1')) ")
            ElseIf (tabSelected Is P2) Then
                sbFilterCollection.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA2')) ")
            ElseIf (tabSelected Is P3) Then
                sbFilterCollection.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA3')) ")
            ElseIf (tabSelected Is P9) Then
                sbFilterCollection.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA9')) ")
            End If

            ' Aggiunge il filtro delle raccolte di sotto
            If (Not String.IsNullOrEmpty(Me.SelectedCollectionName)) Then
                Dim strFilter As String
                ' Single quotes are doubled so the name stays inside the quoted literal; for
                ' example a'b becomes a''b.
                If (Me.SelectedCollectionName.Contains("'")) Then
                    strFilter = Me.SelectedCollectionName.Replace("'", "''")
                Else
                    strFilter = Me.SelectedCollectionName
                End If
                sbFilterCollection.AppendFormat(" AND (GruppoTematico = '{0}') ", strFilter)
            End If

            ' With no selected row or no relation rows, no exclusion term is added.
            Dim arrARCampo As relARCampoCartelloRow() = If(Me.SelectedRow Is Nothing, Nothing, Me.SelectedRow.GetrelARCampoCartelloRows)
            If (arrARCampo IsNot Nothing AndAlso arrARCampo.Length > 0) Then
                Dim sbFilterCollectionOR As StringBuilder = Nothing
                Try
                    ' Keeps only the non-deleted norCartello rows of DataSourceReference. If that
                    ' dataset is not a cemfuDataSet, the DirectCast throws into the inner Catch.
                    Dim selCartelli As IEnumerable(Of norCartelloRow) = From car As norCartelloRow In DirectCast(Me.DataSourceReference, cemfuDataSet).norCartello Where car.RowState <> DataRowState.Deleted
                    ' Joins each relation's GUID_norCartello to those rows and yields their
                    ' GUIDP_norCartelloMaster, which is then compared with grdCollection's GUID
                    ' column.
                    Dim selIntersect = From rel As relARCampoCartelloRow In arrARCampo Join car In selCartelli On rel.GUID_norCartello Equals car.GUID Select car.GUIDP_norCartelloMaster
                    ' Example: masters g1 and g2 give AND ( GUID <> 'g1' AND GUID <> 'g2' ),
                    ' hiding both rows from grdCollection.
                    For Each guidCartello As Guid In selIntersect
                        If (sbFilterCollectionOR Is Nothing) Then
                            sbFilterCollectionOR = New StringBuilder(String.Format(" GUID <> '{0}' ", guidCartello.ToString))
                        Else
                            sbFilterCollectionOR.AppendFormat(" AND GUID <> '{0}' ", guidCartello.ToString)
                        End If
                    Next guidCartello
                Catch exOR As Exception
                    ' If the lookup throws, the whole exclusion term is dropped and logged, but
                    ' the rest of the filter still applies.
                    sbFilterCollectionOR = Nothing
                    BaseApp.Current.GlobalLogger.Append(exOR)
                Finally
                    If (sbFilterCollectionOR IsNot Nothing) Then
                        sbFilterCollection.AppendFormat(" AND ( {0} ) ", sbFilterCollectionOR.ToString)
                    End If
                End Try
            End If

            ' Done
            boValue = True
        Catch ex As Exception
            boValue = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If (boValue AndAlso sbFilterCollection IsNot Nothing) Then
                Me.grdCollection.BindingSourceFilter = sbFilterCollection.ToString
            End If
        End Try
        Return boValue
    End Function

    ''' <summary>
    ''' Sets grdSelection's filter to one GUID = '...' term per relation row of SelectedRow, joined
    ''' by OR; for example g1 and g2 give GUID = 'g1' OR GUID = 'g2'.
    ''' </summary>
    Public Function ApplyFilterSelection() As Boolean
        Dim boValue As Boolean = False
        Dim sbFilterSelection As StringBuilder = Nothing

        Try
            Dim arrARCampo As relARCampoCartelloRow() = If(Me.SelectedRow Is Nothing, Nothing, Me.SelectedRow.GetrelARCampoCartelloRows)
            If (arrARCampo IsNot Nothing AndAlso arrARCampo.Length > 0) Then
                For Each rowRelARCarCampo As relARCampoCartelloRow In arrARCampo
                    Dim guidCartello As Guid = rowRelARCarCampo.GUID_norCartello
                    If (sbFilterSelection Is Nothing) Then
                        sbFilterSelection = New StringBuilder(String.Format(" GUID = '{0}' ", guidCartello.ToString))
                    Else
                        sbFilterSelection.AppendFormat(" OR GUID = '{0}' ", guidCartello.ToString)
                    End If
                Next rowRelARCarCampo
            Else
                ' With no selected row or no relations, the filter falls back to GUID IS NULL.
                sbFilterSelection = New StringBuilder(" GUID IS NULL ")
            End If
            boValue = True
        Catch ex As Exception
            boValue = False
            ' The same fallback is used after an exception, so the grid filter is replaced in
            ' every case.
            sbFilterSelection = New StringBuilder(" GUID IS NULL ")
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If (sbFilterSelection IsNot Nothing) Then
                Me.grdSelection.BindingSourceFilter = sbFilterSelection.ToString
            End If
        End Try

        Return boValue
    End Function

#End Region

#Region "Event handler protetti"

    ''' <summary>
    ''' Finds the command window: the reference form itself if it implements
    ''' IWinManagerReferenceWindow, otherwise a tool window's CurrentMasterContent. It fetches
    ''' 'SelectMasterCartello' or 'UnSelectShadowCartello' according to boSelect and calls it per
    ''' item with SelectedRow as sender. Returns True when at least one item is applied.
    ''' </summary>
    Protected Overridable Function OnSelectAndUnSelect(ByVal lisSelection As IList, ByVal boSelect As Boolean) As Boolean
        Dim boValue As Boolean = False

        Try
            ' Prova ad inizializzare la form di riferimento...
            Dim innerForm As IWinManagerReferenceWindow = Nothing
            If (Me.ReferenceForm IsNot Nothing) Then
                If (TypeOf Me.ReferenceForm Is IWinManagerReferenceWindow) Then
                    innerForm = DirectCast(Me.ReferenceForm, IWinManagerReferenceWindow)
                ElseIf (TypeOf Me.ReferenceForm Is IWinManagerToolWindow) Then
                    ' Booooh... get the master form
                    Dim frmToolWindow As IWinManagerToolWindow = DirectCast(Me.ReferenceForm, IWinManagerToolWindow)
                    If (frmToolWindow.CurrentMasterContent IsNot Nothing AndAlso TypeOf frmToolWindow.CurrentMasterContent Is IWinManagerReferenceWindow) Then
                        innerForm = DirectCast(frmToolWindow.CurrentMasterContent, IWinManagerReferenceWindow)
                    End If
                End If
            End If
            ' Returns False without acting when the list is empty, no command window is found, or
            ' the window has no delegate for the name. Callers then call EventMan.Display instead
            ' of refreshing.
            If (lisSelection IsNot Nothing AndAlso lisSelection.Count > 0 AndAlso innerForm IsNot Nothing) Then
                Dim cCommandDelegate As EventHandler(Of EventArgs) = innerForm.CommandDelegate(If(boSelect, "SelectMasterCartello", "UnSelectShadowCartello"))
                If (cCommandDelegate IsNot Nothing) Then
                    Dim intAffectedElements As Integer = 0
                    Using New clWaitCursor
                        For Each itm As Object In lisSelection
                            ' Only DataRowView items wrapping a norCartelloRow are sent; any other
                            ' object is skipped and not counted.
                            If (itm IsNot Nothing AndAlso TypeOf itm Is DataRowView) Then
                                Dim rowView As DataRowView = DirectCast(itm, DataRowView)
                                Dim row As DataRow = rowView.Row
                                If (row IsNot Nothing AndAlso TypeOf row Is norCartelloRow) Then
                                    ' Applica l'evento cartello aggiunto
                                    Dim cancel As New CancelEventArgs(Of norCartelloRow)(CType(row, norCartelloRow))
                                    ' Cancel starts True, so the command must clear it to report
                                    ' success. The first item left cancelled stops the loop, and
                                    ' the items handled before it stay counted.
                                    cancel.Cancel = True
                                    cCommandDelegate(Me.SelectedRow, cancel)
                                    If (cancel.Cancel) Then
                                        ' Se operazione cancellata -> termina il ciclo e basta
                                        Exit For
                                    End If
                                    ' Operazione avvenuta con successo
                                    intAffectedElements += 1
                                End If
                            End If
                        Next itm
                    End Using
                    ' Determiniamo operazione avvenuta con successo se un solo elemento è cambiato stato
                    boValue = (intAffectedElements > 0)
                End If
            End If
        Catch ex As Exception
            boValue = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Only a successful change marks the control as not refreshed; the callers then run
            ' OnRefreshControl themselves.
            If (boValue) Then
                Me.IsControlRefreshed = False
            End If
        End Try

        Return boValue
    End Function

    ' Evento di attraversamento dell'elemento: Commenta Selezione
    Private Sub grdCollection_ModelCanDrop(ByVal sender As Object, ByVal e As ModelDropEventArgs) Handles grdCollection.ModelCanDrop
        ' grdCollection accepts only a non-empty drag coming from grdSelection, shown as a Move
        ' effect.
        If (e.SourceListView Is Me.grdSelection) AndAlso (e.SourceModels IsNot Nothing) AndAlso (e.SourceModels.Count > 0) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub grdCollection_ModelDropped(ByVal sender As Object, ByVal e As ModelDropEventArgs) Handles grdCollection.ModelDropped
        ' Dropping on grdCollection unlinks the dragged rows; on success the whole control is
        ' refreshed, otherwise EventMan.Display is called.
        If (Me.OnSelectAndUnSelect(e.SourceModels, False)) Then
            Me.OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ' Evento di doppio click sull'elemento: Modifica Cartello
    Private Sub grdCollection_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grdCollection.DoubleClick
        ' A double-click links the selected candidates to SelectedRow.
        If (Me.OnSelectAndUnSelect(Me.grdCollection.SelectedObjects, True)) Then
            Me.OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ' Evento di click tasto: tasto Invio su elemento griglia
    Private Sub grdCollection_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdCollection.KeyUp
        ' Evento di caricamento elementi griglia
        If (e.KeyCode = Keys.Space) Or (e.KeyCode = Keys.Enter) Then
            ' Space or Enter acts like a double-click, and the key is marked as handled.
            e.Handled = True
            If (Me.OnSelectAndUnSelect(Me.grdCollection.SelectedObjects, True)) Then
                Me.OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    ' Evento di attivazione usercontrol: abilita il pulsante assegna ai cartelli
    Private Sub grdCollection_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCollection.SelectionChanged, grdCollection.GotFocus
        ' Handles both SelectionChanged and GotFocus. The button needs a selected row, focus in
        ' grdCollection and at least one selected object.
        Dim boCanSelect As Boolean = (Me.SelectedRow IsNot Nothing) AndAlso (Me.grdCollection.Focused AndAlso (Me.grdCollection.SelectedObjects IsNot Nothing) AndAlso (Me.grdCollection.SelectedObjects.Count > 0))
        Me.buSelect.Enabled = boCanSelect
    End Sub
    Private Sub grdCollection_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCollection.LostFocus
        ' Losing focus disables the button; buSelect_Click returns focus to grdCollection
        ' afterwards so GotFocus can enable it again.
        Me.buSelect.Enabled = False
    End Sub

    ' Evento di attraversamento dell'elemento: Commenta Selezione
    Private Sub grdSelection_ModelCanDrop(ByVal sender As Object, ByVal e As ModelDropEventArgs) Handles grdSelection.ModelCanDrop
        If (e.SourceListView Is Me.grdCollection) AndAlso (e.SourceModels IsNot Nothing) AndAlso (e.SourceModels.Count > 0) Then
            ' grdSelection accepts only a non-empty drag coming from grdCollection, shown as a
            ' Link effect.
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub grdSelection_ModelDropped(ByVal sender As Object, ByVal e As ModelDropEventArgs) Handles grdSelection.ModelDropped
        ' Dropping on grdSelection links the dragged candidates to SelectedRow.
        If (Me.OnSelectAndUnSelect(e.SourceModels, True)) Then
            Me.OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub
    ' Evento di doppio click sull'elemento: Modifica Cartello
    Private Sub grdSelection_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grdSelection.DoubleClick
        ' A double-click here unlinks, which is the opposite of the grdCollection double-click.
        If (Me.OnSelectAndUnSelect(Me.grdSelection.SelectedObjects, False)) Then
            Me.OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ' Evento di click tasto: tasto Invio su elemento griglia
    Private Sub grdSelection_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdSelection.KeyUp
        ' Evento di caricamento elementi griglia
        If (e.KeyCode = Keys.Space) Or (e.KeyCode = Keys.Enter) Then
            ' Space or Enter unlinks the selected rows, and the key is marked as handled.
            e.Handled = True
            If (Me.OnSelectAndUnSelect(Me.grdSelection.SelectedObjects, False)) Then
                Me.OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub

    ' Evento di attivazione usercontrol: abilita il pulsante assegna ai cartelli
    Private Sub grdSelection_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdSelection.SelectionChanged, grdSelection.GotFocus
        Dim boCanSelect As Boolean = (Me.SelectedRow IsNot Nothing) AndAlso (Me.grdSelection.Focused AndAlso (Me.grdSelection.SelectedObjects IsNot Nothing) AndAlso (Me.grdSelection.SelectedObjects.Count > 0))
        ' Same rule as buSelect, applied to grdSelection and buUnSelect.
        Me.buUnSelect.Enabled = boCanSelect
    End Sub
    Private Sub grdSelection_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdSelection.LostFocus
        Me.buUnSelect.Enabled = False
    End Sub

    ' Set group title function
    Private Function grdSelection_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        ' For a null group key the title counts grdSelection.Items, with the singular text for
        ' exactly one; any other key is shown as its string. An exception yields an empty title.
        Dim strTitle As String = String.Empty

        Try
            If (IsNull(groupKey)) Then
                If (grdSelection.Items.Count = 1) Then
                    strTitle = GetString("1 cartello selezionato")
                Else
                    strTitle = GetStringFormat("{0} cartelli selezionati", grdSelection.Items.Count)
                End If
            Else
                strTitle = groupKey.ToString
            End If
        Catch ex_free As Exception
            strTitle = String.Empty
        End Try

        Return strTitle
    End Function

    ' Evento di click bottone: Aggiungi bottone griglia principale
    Private Sub buSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buSelect.Click
        ' Acts on grdCollection's selection even though the toolbar click comes from outside the
        ' grid.
        If (OnSelectAndUnSelect(Me.grdCollection.SelectedObjects, True)) Then
            Me.OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
        Me.grdCollection.Focus()
    End Sub

    ' Evento di click bottone: Rimuovi dalla griglia di selezione
    Private Sub buUnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buUnSelect.Click
        ' Unlinks grdSelection's current selection, then puts focus back on that grid.
        If (OnSelectAndUnSelect(Me.grdSelection.SelectedObjects, False)) Then
            Me.OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
        Me.grdSelection.Focus()
    End Sub

    ' Syncronize filters
    Private Sub buFilterCollection_DropDownOpening(sender As Object, e As System.EventArgs) Handles buFilterCollection.DropDownOpening
        ' The menu is rebuilt each time it opens, so items and counts follow the current
        ' norCartelloGruppoView.
        Me.SyncCollectionList()
    End Sub

    ' Evento di click su richiesta di filtro
    Private Sub mnuFilterCollectionAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFilterCollectionAll.Click
        ' Gestione pulsanti
        Dim mnuCollectionItem As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' An item without Tag gives an empty name, which SyncByCollectionName treats as all
        ' collections. Items built by SyncCollectionList carry their collection name in Tag.
        Dim strCollectionFilter As String = If(mnuCollectionItem.Tag Is Nothing, String.Empty, mnuCollectionItem.Tag.ToString)
        Me.SyncByCollectionName(strCollectionFilter)
    End Sub

    ' Evento di click bottone: Syncronize collection tab
    Private Sub TabFilter_SelectedTabChanged(sender As Object, e As SelectedTabChangedEventArgs) Handles tabFilter.SelectedTabChanged
        ' Changing tab only rebuilds the filter; it loads no collection.
        Me.ApplyFilterCollection()
    End Sub

#End Region

End Class
End Namespace
