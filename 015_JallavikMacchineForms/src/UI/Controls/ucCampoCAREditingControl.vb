' Lets the user link norCartello rows to the field row currently selected, using two tile-mode
' ObjectListView grids. The catalog grid is filtered by locale, type tab, active collection and by
' the cartelli already linked, and the selection grid shows only the rows reached through the
' field's relARCampoCartello rows. The host supplies the factory, both datasets and the document
' locale through ReferenceForm, and the field through SelectedRow; each change marks the control
' as needing a refresh. OnRefreshControl rebuilds both filters and loads collections on first use,
' remembering which collection names are already loaded. Linking and unlinking are done by named
' commands on the reference window, after which the filters are rebuilt.
Imports System.Linq
Imports System.ComponentModel
Imports System.Text
Imports System.Data
Imports BrightIdeasSoftware
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core.WinManager.Interfaces

Namespace UI.Controls
Partial Public Class ucCampoCAREditingControl
    Implements IWinManagerToolWindowEditingControl
    Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow)

#Region "Componenti"
    Private cFactory As Jallavik.DataObjects.Library.DataObjectFactory
    ''' <summary>
    ''' Data object factory taken from the host's ExtraParameters; SyncByCollectionName and
    ''' SyncCollectionList pass it to DataObjectFactoryAssistant.Instance, so it must be set before
    ''' any collection is loaded.
    ''' </summary>
    Public Property Factory As Jallavik.DataObjects.Library.DataObjectFactory
        Get
            Return cFactory
        End Get
        Protected Set(ByVal value As Jallavik.DataObjects.Library.DataObjectFactory)
            cFactory = value
        End Set
    End Property

    Private dsDataSourceReference As DataSet
    ''' <summary>
    ''' Dataset holding the cartelli linked to the field. Assigning a different instance binds
    ''' grdSelection to its norCartello table with the filter ' GUID IS NULL ', so the grid shows
    ''' nothing until ApplyFilterSelection replaces the filter, and marks the control for refresh.
    ''' </summary>
    Public Property DataSourceReference As DataSet
        Get
            Return dsDataSourceReference
        End Get
        Protected Set(ByVal value As DataSet)
            If dsDataSourceReference IsNot value Then
                dsDataSourceReference = value
                If dsDataSourceReference IsNot Nothing Then
                    grdSelection.Init(dsDataSourceReference, "norCartello", " GUID IS NULL ")
                    ' The second column's group title converter is replaced by
                    ' grdSelection_GroupKeyToTitleConverter only when the column already has one,
                    ' so the null group shows a count of selected cartelli.
                    If grdSelection.AllColumns(1) IsNot Nothing Then
                        Dim colGroup As OLVColumn = grdSelection.AllColumns(1)
                        If colGroup.GroupKeyToTitleConverter IsNot Nothing Then
                            colGroup.GroupKeyToTitleConverter = AddressOf grdSelection_GroupKeyToTitleConverter
                        End If
                    End If
                End If
                IsControlRefreshed = False
            End If
        End Set
    End Property

    Private dsDataSourceInternal As cemfuDataSet
    ''' <summary>
    ''' Dataset with the full norCartello catalog and the norCartelloGruppoView summary. A new
    ''' instance binds grdCollection, which also starts with the empty ' GUID IS NULL ' filter until
    ''' ApplyFilterCollection runs.
    ''' </summary>
    Public Property DataSourceInternal As cemfuDataSet
        Get
            Return dsDataSourceInternal
        End Get
        Protected Set(ByVal value As cemfuDataSet)
            If dsDataSourceInternal IsNot value Then
                dsDataSourceInternal = value
                If dsDataSourceInternal IsNot Nothing Then
                    grdCollection.Init(dsDataSourceInternal, "norCartello", " GUID IS NULL ")
                End If
                IsControlRefreshed = False
            End If
        End Set
    End Property

    Private sLocalizzazioneDocumento As String
    ''' <summary>
    ''' Document locale, stored upper-cased so that ApplyFilterCollection can compare it with 'IT'
    ''' and 'EN' whatever casing the host passes.
    ''' </summary>
    Public Property LocalizzazioneDocumento As String
        Get
            Return sLocalizzazioneDocumento
        End Get
        Protected Set(ByVal value As String)
            sLocalizzazioneDocumento = value.ToUpperInvariant()
        End Set
    End Property

    Private sSelectedCollectionName As String = String.Empty
    ''' <summary>
    ''' Collection (GruppoTematico) filtering the catalog; empty means all collections. The caption
    ''' is rewritten only when the value changes, and VB string comparison treats Nothing and empty
    ''' as equal, so switching between them leaves the caption as it is.
    ''' </summary>
    Public Overridable Property SelectedCollectionName As String
        Get
            Return sSelectedCollectionName
        End Get
        Protected Set(ByVal value As String)
            If value <> sSelectedCollectionName Then
                If String.IsNullOrEmpty(value) Then
                    buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
                Else
                    buFilterCollection.Text = BaseApp.GetStringFormat("Raccolta: {0}", value)
                End If
                sSelectedCollectionName = value
            End If
        End Set
    End Property

    Private sDefaultCollectionName As String = String.Empty
    ''' <summary>
    ''' First collection with at least one cartello found by SyncCollectionList; OnRefreshControl
    ''' loads it on the first refresh. SyncCollectionList resets it to empty when the drop-down has
    ''' no collection items yet.
    ''' </summary>
    Public Overridable Property DefaultCollectionName As String
        Get
            Return sDefaultCollectionName
        End Get
        Protected Set(ByVal value As String)
            sDefaultCollectionName = value
        End Set
    End Property

    ''' <summary>
    ''' Tracks which collection names SyncCartelliByRaccoltaAndLocale has already loaded into
    ''' DataSourceInternal. Inside this property the parameter shadows the sSelectedCollectionName
    ''' field, so the caller's name is always the one used.
    ''' </summary>
    Default Public Overridable Property IsSyncCollection(ByVal sSelectedCollectionName As String) As Boolean
        Get
            Dim isSync As Boolean = False
            If lisIsSyncCollection IsNot Nothing AndAlso lisIsSyncCollection.Count > 0 Then
                isSync = lisIsSyncCollection.Contains(sSelectedCollectionName)
            End If
            Return isSync
        End Get
        Protected Set(ByVal value As Boolean)
            ' Setting True adds the name once, setting False removes it, and the list is created
            ' on the first True. An empty name with an existing list discards it, which forgets
            ' every loaded collection so OnRefreshControl will load the default again.
            If lisIsSyncCollection Is Nothing Then
                If value AndAlso Not String.IsNullOrEmpty(sSelectedCollectionName) Then
                    lisIsSyncCollection = New List(Of String)({sSelectedCollectionName})
                End If
            Else
                If String.IsNullOrEmpty(sSelectedCollectionName) Then
                    lisIsSyncCollection.Clear()
                    lisIsSyncCollection = Nothing
                ElseIf value Then
                    If Not lisIsSyncCollection.Contains(sSelectedCollectionName) Then
                        lisIsSyncCollection.Add(sSelectedCollectionName)
                    End If
                ElseIf lisIsSyncCollection.Contains(sSelectedCollectionName) Then
                    lisIsSyncCollection.Remove(sSelectedCollectionName)
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Nothing or empty means no collection has been loaded yet; OnRefreshControl uses this to
    ''' choose between a first load and a plain filter update.
    ''' </summary>
    Protected lisIsSyncCollection As List(Of String) = Nothing

    ''' <summary>
    ''' The field is editable only when its Stato starts with 'RW'. A missing field or a null Stato
    ''' hides the catalog side in OnEnableControl and stops OnRefreshControl from loading
    ''' collections.
    ''' </summary>
    Public ReadOnly Property IsEnabled As Boolean
        Get
            Return (rowSelectedARCampo IsNot Nothing AndAlso Not rowSelectedARCampo.IsStatoNull _
                    AndAlso rowSelectedARCampo.Stato.StartsWith("RW"))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads the cartelli of one collection, or of every listed collection when the name is empty,
    ''' into DataSourceInternal, then makes it the active filter. Names already loaded are skipped,
    ''' so choosing the same collection again only rebuilds the filter. Any exception is logged and
    ''' gives False.
    ''' </summary>
    Public Function SyncByCollectionName(ByVal sNewSelectedCollectionName As String) As Boolean
        Dim result As Boolean = False
        Try
            If Not String.IsNullOrEmpty(sNewSelectedCollectionName) Then
                result = IsSyncCollection(sNewSelectedCollectionName)
                If Not result Then
                    Using cWait As New clWaitCursor
                        ' Freezing stops the grid from redrawing while the dataset is filled; the
                        ' Finally makes sure Unfreeze runs even when the sync throws.
                        grdCollection.Freeze()
                        Try
                        result = DataObjectFactoryAssistant.Instance(Factory).SyncCartelliByRaccoltaAndLocale( _
                            DirectCast(DataSourceInternal, DataSet), sNewSelectedCollectionName, LocalizzazioneDocumento)
                        If result Then
                            ' Only a successful sync is remembered, so a failed one is tried again
                            ' the next time the collection is chosen.
                            IsSyncCollection(sNewSelectedCollectionName) = True
                        End If
                        Finally
                        grdCollection.Unfreeze()
                        End Try
                    End Using
                End If
                'Diversamente si seleziona la raccolta di tutti i cartelli previsti dal campo presenti in anagrafica
            ElseIf (DataSourceInternal.norCartelloGruppoView.Rows.Count > 0) Then
                ' With an empty name, each group in norCartelloGruppoView that is not loaded yet
                ' gets loaded. A failure on one group is not reported, and the result stays True,
                ' so the filter still switches to all collections.
                Using cWait As New clWaitCursor
                    grdCollection.Freeze()
                    Try
                    Dim sGruppoTematico As String
                    For Each row As cemfuDataSet.norCartelloGruppoViewRow In DataSourceInternal.norCartelloGruppoView.Rows
                        sGruppoTematico = If(row.IsGruppoTematicoNull, String.Empty, row.GruppoTematico)
                        If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso
                            Not IsSyncCollection(sGruppoTematico) AndAlso
                            DataObjectFactoryAssistant.Instance(Factory).SyncCartelliByRaccoltaAndLocale( _
                             DirectCast(DataSourceInternal, DataSet), sGruppoTematico, LocalizzazioneDocumento) Then
                            IsSyncCollection(sGruppoTematico) = True
                        End If
                    Next
                    Finally
                    grdCollection.Unfreeze()
                    End Try
                End Using
                result = True
            Else
                ' No groups are listed, so there is nothing to load, but the active collection is
                ' still cleared and the filter rebuilt.
                result = True
            End If
            If result Then
                ' Caption and filter change only after loading succeeded; on failure the previous
                ' collection stays active.
                Me.SelectedCollectionName = sNewSelectedCollectionName
                result = ApplyFilterCollection()
            End If
            Return result
        Catch ex As Exception
            result = False
            BaseApp.Current.GlobalLogger.Append(ex)
            Return result
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the collection entries of the buFilterCollection drop-down from the summary
    ''' refreshed by SyncRiepilogoRaccolteCartelli. Existing entries are matched by name (prefix
    ''' plus group name) and reused; those still in the dictionary at the end match no current group
    ''' with cartelli and are removed. Example: group 'A' with 3 cartelli gives an item named
    ''' 'mnuRaccoltaCartelliA', text 'A (3 cartelli)' and Tag 'A'.
    ''' </summary>
    Public Function SyncCollectionList() As Boolean
        Dim result As Boolean = False
        Try
            Dim dicMenuItem As New Dictionary(Of String, ToolStripMenuItem)
            Dim sRaccoltaCartelli As String = "mnuRaccoltaCartelli"
            For Each objItem As ToolStripItem In buFilterCollection.DropDownItems
                If TypeOf objItem Is ToolStripMenuItem AndAlso objItem.Name.StartsWith(sRaccoltaCartelli) Then
                    dicMenuItem.Add(objItem.Name, CType(objItem, ToolStripMenuItem))
                End If
            Next
            ' No collection items yet means the menu is built for the first time, so the default
            ' collection is worked out again below.
            If dicMenuItem.Count = 0 Then
                DefaultCollectionName = String.Empty
            End If

            ' If the summary cannot be refreshed, no entry is matched and every collection item is
            ' removed by the cleanup below.
            If DataObjectFactoryAssistant.Instance(Factory).SyncRiepilogoRaccolteCartelli( _
               DataSourceInternal, LocalizzazioneDocumento) AndAlso DataSourceInternal.norCartelloGruppoView.Rows.Count > 0 Then
                Dim sGruppoTematico As String
                Dim iConta As Integer
                Dim sName As String, sText As String, itemMenu As ToolStripMenuItem
                For Each row As cemfuDataSet.norCartelloGruppoViewRow In DataSourceInternal.norCartelloGruppoView.Rows
                    sGruppoTematico = If(row.IsGruppoTematicoNull, String.Empty, row.GruppoTematico)
                    iConta = If(row.IsTotaleCartelliNull, 0, row.TotaleCartelli)
                    If Not String.IsNullOrEmpty(sGruppoTematico) AndAlso iConta > 0 Then
                        sName = sRaccoltaCartelli & sGruppoTematico
                        ' A count of 1 picks the singular text '{0} (1 cartello)'; any larger
                        ' count picks the plural form.
                        sText = BaseApp.GetStringFormat(If(iConta = 1, "{0} ({1} cartello)", "{0} ({1} cartelli)"), sGruppoTematico, iConta)
                        itemMenu = Nothing
                        If Not dicMenuItem.TryGetValue(sName, itemMenu) Then
                            ' New items share the click handler of the 'all' item; the Tag holds
                            ' the raw group name that mnuFilterCollectionAll_Click passes to
                            ' SyncByCollectionName.
                            itemMenu = New ToolStripMenuItem(sText, Nothing, AddressOf mnuFilterCollectionAll_Click, sName)
                            itemMenu.Tag = sGruppoTematico
                            buFilterCollection.DropDownItems.Add(itemMenu)
                        Else
                            If Not sText = itemMenu.Text Then
                                itemMenu.Text = sText
                                ' A changed count means the collection changed on the data side,
                                ' so it is flagged as not loaded and will be synced again when
                                ' chosen.
                                Me.IsSyncCollection(sGruppoTematico) = False
                            End If
                            ' Taking the matched item out of the dictionary keeps it from being
                            ' removed by the cleanup below.
                            dicMenuItem.Remove(sName)
                        End If
                        ' The first listed group with cartelli becomes the default only when no
                        ' default is set.
                        If String.IsNullOrEmpty(DefaultCollectionName) Then
                            DefaultCollectionName = sGruppoTematico
                        End If
                        ' The check mark follows the active collection.
                        itemMenu.Checked = (sGruppoTematico = Me.SelectedCollectionName)
                    End If
                Next
            End If
            ' Items left here matched no current group; each is taken off the drop-down and its
            ' click handler detached.
            If dicMenuItem.Values.Count > 0 Then
                For Each item As ToolStripMenuItem In dicMenuItem.Values
                    If buFilterCollection.DropDownItems.Contains(item) Then
                        buFilterCollection.DropDownItems.Remove(item)
                        RemoveHandler item.Click, AddressOf mnuFilterCollectionAll_Click
                        item = Nothing
                    End If
                Next
            End If
            dicMenuItem.Clear()
            result = True
        Catch ex As Exception
            result = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Builds the catalog grid's filter from four parts joined with AND: locale, tab-specific Stato
    ''' and Tipo, active collection, and exclusion of cartelli already linked to the field. The
    ''' filter is assigned in Finally, after Return, and only when result is True, so an exception
    ''' leaves the previous filter in place.
    ''' </summary>
    Public Function ApplyFilterCollection() As Boolean
        Dim result As Boolean = False
        Dim strFilter As New StringBuilder
        Try
            Dim currTab As Object = tabFilter.SelectedTab
            Dim arrRelations() As relARCampoCartelloRow = If(rowSelectedARCampo Is Nothing, Nothing, _
                                                             rowSelectedARCampo.GetrelARCampoCartelloRows)
            ' 'IT' also accepts rows with no locale, 'EN' accepts only 'EN', and any other locale
            ' accepts its own rows plus 'EN' ones. Example: 'FR' gives (Localizzazione = 'FR' OR
            ' Localizzazione = 'EN'). Single quotes are doubled to keep the expression valid.
            If LocalizzazioneDocumento = "IT" Then
                strFilter.Append(" (Localizzazione = 'IT' or Localizzazione is null) ")
            ElseIf LocalizzazioneDocumento = "EN" Then
                strFilter.Append(" (Localizzazione = 'EN' ) ")
            Else
                strFilter.AppendFormat(" (Localizzazione = '{0}' OR Localizzazione = 'EN' ) ", If(LocalizzazioneDocumento, String.Empty).Replace("'", "''"))
            End If
            ' Every tab requires Stato 'CRE'. P0 takes all types except 'CAP', while P1, P2, P3
            ' and P9 take one type each. An unrecognised tab adds no clause, so only the locale
            ' and later parts apply.
            If currTab Is P0 Then 'Tutti
                strFilter.Append(" AND ((Stato = 'CRE') AND (Tipo <> 'CAP')) ")
            ElseIf currTab Is P1 Then 'Pericolo
                strFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA1')) ")
            ElseIf currTab Is P2 Then 'Divieto
                strFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA2')) ")
            ElseIf currTab Is P3 Then 'Obbligo
                strFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA3')) ")
            ElseIf currTab Is P9 Then 'Altri cartelli
                strFilter.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA9')) ")
            End If
            ' Quotes in the collection name are doubled, as in the locale part.
            If Not String.IsNullOrEmpty(SelectedCollectionName) Then
                Dim sCollectionName As String = If(SelectedCollectionName.Contains("'"), _
                                                   SelectedCollectionName.Replace("'", "''"), SelectedCollectionName)
                strFilter.AppendFormat(" AND (GruppoTematico = '{0}') ", sCollectionName)
            End If
            If arrRelations IsNot Nothing AndAlso arrRelations.Length > 0 Then
                Dim strFilterExclude As StringBuilder = Nothing
                Try
                    Dim sGuid As Guid
                    ' Linked cartelli in the reference dataset are joined to the field's relation
                    ' rows by GUID, skipping deleted rows. Their GUIDP_norCartelloMaster values
                    ' are the catalog GUIDs to hide. Example: masters X and Y give ' AND (  GUID
                    ' <> 'X'  AND GUID <> 'Y'  ) '.
                    Dim qryGuids As Object = From rel In arrRelations
                                             Join car In (From carItem In DirectCast(DataSourceReference, cemfuDataSet).norCartello
                                                          Where carItem.RowState <> DataRowState.Deleted)
                                                 On rel.GUID_norCartello Equals car.GUID
                                             Select car.GUIDP_norCartelloMaster
                    For Each guidItem As Object In qryGuids
                        sGuid = CType(guidItem, Guid)
                        If strFilterExclude Is Nothing Then
                            strFilterExclude = New StringBuilder(String.Format(" GUID <> '{0}' ", sGuid.ToString))
                        Else
                            strFilterExclude.AppendFormat(" AND GUID <> '{0}' ", sGuid.ToString)
                        End If
                    Next
                Catch ex As Exception
                    ' A failure while building the exclusion is logged and the exclusion dropped,
                    ' while the rest of the filter is still applied.
                    strFilterExclude = Nothing
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    If strFilterExclude IsNot Nothing Then
                        strFilter.AppendFormat(" AND ( {0} ) ", strFilterExclude.ToString)
                    End If
                End Try
            End If
            result = True
            Return result
        Catch ex As Exception
            result = False
            BaseApp.Current.GlobalLogger.Append(ex)
            Return result
        Finally
            If result AndAlso strFilter IsNot Nothing Then
                grdCollection.BindingSourceFilter = strFilter.ToString
            End If
        End Try
    End Function

    ''' <summary>
    ''' Limits the selection grid to the norCartello rows referenced by the field's
    ''' relARCampoCartello rows, joined with OR. Example: relations to G1 and G2 give ' GUID = 'G1'
    ''' OR GUID = 'G2' '. With no field or no relations the filter is ' GUID IS NULL ', which shows
    ''' nothing.
    ''' </summary>
    Public Function ApplyFilterSelection() As Boolean
        Dim result As Boolean = False
        Dim strFilter As StringBuilder = Nothing
        Try
            Dim arrRelations() As relARCampoCartelloRow = If(rowSelectedARCampo Is Nothing, Nothing, _
                                                             rowSelectedARCampo.GetrelARCampoCartelloRows)
            If arrRelations IsNot Nothing AndAlso arrRelations.Length > 0 Then
                Dim sGuid As Guid
                For Each rel As relARCampoCartelloRow In arrRelations
                    sGuid = rel.GUID_norCartello
                    If strFilter Is Nothing Then
                        strFilter = New StringBuilder(String.Format(" GUID = '{0}' ", sGuid.ToString))
                    Else
                        strFilter.AppendFormat(" OR GUID = '{0}' ", sGuid.ToString)
                    End If
                Next
            Else
                strFilter = New StringBuilder(" GUID IS NULL ")
            End If
            result = True
            Return result
        Catch ex As Exception
            result = False
            ' On failure a partly built OR list is replaced by the empty filter instead of being
            ' applied.
            strFilter = New StringBuilder(" GUID IS NULL ")
            BaseApp.Current.GlobalLogger.Append(ex)
            Return result
        Finally
            ' Unlike ApplyFilterCollection, the filter is assigned after both success and failure.
            If strFilter IsNot Nothing Then
                grdSelection.BindingSourceFilter = strFilter.ToString
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks the reference window to link each norCartelloRow in the list to the current field
    ''' (boSelect True, command 'SelectMasterCartello') or to unlink it ('UnSelectShadowCartello').
    ''' The reference window is ReferenceForm itself or, for a tool window, its current master
    ''' content. Without one, or without the command, nothing is done and False is returned.
    ''' </summary>
    Protected Overridable Function OnSelectAndUnSelect(ByVal lisSelection As IList, ByVal boSelect As Boolean) As Boolean
        Dim result As Boolean = False
        Try
            Dim formReference As IWinManagerReferenceWindow = Nothing
            If ReferenceForm IsNot Nothing Then
                If TypeOf ReferenceForm Is IWinManagerReferenceWindow Then
                    formReference = CType(ReferenceForm, IWinManagerReferenceWindow)
                ElseIf TypeOf ReferenceForm Is IWinManagerToolWindow Then
                    Dim formTool As IWinManagerToolWindow = CType(ReferenceForm, IWinManagerToolWindow)
                    If formTool.CurrentMasterContent IsNot Nothing AndAlso TypeOf formTool.CurrentMasterContent Is IWinManagerReferenceWindow Then
                        formReference = CType(formTool.CurrentMasterContent, IWinManagerReferenceWindow)
                    End If
                End If
            End If
            If lisSelection IsNot Nothing AndAlso lisSelection.Count > 0 AndAlso formReference IsNot Nothing Then
                Dim scmd As EventHandler(Of EventArgs) = formReference.CommandDelegate(If(boSelect, "SelectMasterCartello", "UnSelectShadowCartello"))
                If scmd IsNot Nothing Then
                    Dim sRow As DataRow
                    Dim iCountSel As Integer = 0
                    Using cWait As New clWaitCursor
                        For Each rvw As Object In lisSelection
                            If rvw IsNot Nothing AndAlso TypeOf rvw Is DataRowView Then
                                sRow = CType(rvw, DataRowView).Row
                                If sRow IsNot Nothing AndAlso TypeOf sRow Is norCartelloRow Then
                                    Dim args As CancelEventArgs(Of norCartelloRow) = New CancelEventArgs(Of norCartelloRow)(CType(sRow, norCartelloRow))
                                    ' Cancel starts as True, so the command handler must clear it
                                    ' to accept the row. The first row left cancelled stops the
                                    ' loop, and rows accepted before it stay processed.
                                    args.Cancel = True
                                    scmd(rowSelectedARCampo, args)
                                    If args.Cancel Then
                                        Exit For
                                    End If
                                    iCountSel = iCountSel + 1
                                End If
                            End If
                        Next
                    End Using
                    ' True when at least one row was accepted, even if a later one was refused.
                    result = (iCountSel > 0)
                End If
            End If
        Catch ex As Exception
            result = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If result Then
                ' Any accepted change marks the control as needing a refresh; the handlers below
                ' then call OnRefreshControl right away.
                boControlRefreshed = False
            End If
        End Try
        Return result
    End Function

#Region "GridCollection - Events"
    ''' <summary>
    ''' Drops on the catalog are accepted only from the selection grid and mean unlink (Move
    ''' effect).
    ''' </summary>
    Private Sub grdCollection_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCollection.ModelCanDrop
        If e.SourceListView Is grdSelection AndAlso e.SourceModels IsNot Nothing AndAlso e.SourceModels.Count > 0 Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub
    Private Sub grdCollection_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCollection.ModelDropped
        ' Dropped models are unlinked. As in the handlers below, success refreshes both filters,
        ' and failure calls EventMan.Display instead.
        If OnSelectAndUnSelect(e.SourceModels, False) Then
            OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub
    Private Sub grdCollection_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grdCollection.DoubleClick
        If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then
            OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub
    Private Sub grdCollection_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdCollection.KeyUp
        ' Space or Enter links the selected catalog rows, and the key is marked handled.
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub
    Private Sub grdCollection_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
                Handles grdCollection.GotFocus, grdCollection.SelectionChanged
        ' The select button is usable only while a field is set and the catalog grid has focus and
        ' a non-empty selection; LostFocus disables it again.
        Dim boEnabled As Boolean = (rowSelectedARCampo IsNot Nothing _
                                        AndAlso grdCollection.Focused _
                                        AndAlso grdCollection.SelectedObjects IsNot Nothing AndAlso grdCollection.SelectedObjects.Count > 0)
        buSelect.Enabled = boEnabled
    End Sub
    Private Sub grdCollection_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCollection.LostFocus
        buSelect.Enabled = False
    End Sub
#End Region

#Region "GridSelection - Events"
    Private Sub grdSelection_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdSelection.ModelCanDrop
        ' Drops on the selection grid are accepted only from the catalog and mean link (Link
        ' effect).
        If e.SourceListView Is grdCollection AndAlso e.SourceModels IsNot Nothing AndAlso e.SourceModels.Count > 0 Then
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
    Private Sub grdSelection_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grdSelection.DoubleClick
        ' Double-clicking in the selection grid unlinks the selected rows, the opposite of the
        ' catalog grid.
        If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then
            OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
    End Sub
    Private Sub grdSelection_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdSelection.KeyUp
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then
                OnRefreshControl()
            Else
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub
    Private Sub grdSelection_GotFocus(ByVal sender As Object, ByVal e As EventArgs) _
                Handles grdSelection.GotFocus, grdSelection.SelectionChanged
        Dim boEnabled As Boolean = (rowSelectedARCampo IsNot Nothing _
                                        AndAlso grdSelection.Focused _
                                        AndAlso grdSelection.SelectedObjects IsNot Nothing AndAlso grdSelection.SelectedObjects.Count > 0)
        buUnSelect.Enabled = boEnabled
    End Sub
    Private Sub grdSelection_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdSelection.LostFocus
        buUnSelect.Enabled = False
    End Sub

    ''' <summary>
    ''' A null group key is the group of selected cartelli; its title shows the grid's total item
    ''' count, in the singular for exactly one. Other keys show their own text, and any exception
    ''' gives an empty title.
    ''' </summary>
    Private Function grdSelection_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Dim sTitle As String = String.Empty
        Try
            If BaseApp.IsNull(groupKey) Then
                If Me.grdSelection.Items.Count = 1 Then
                    sTitle = BaseApp.GetString("1 cartello selezionato")
                Else
                    sTitle = BaseApp.GetStringFormat("{0} cartelli selezionati", Me.grdSelection.Items.Count)
                End If
            Else
                sTitle = groupKey.ToString
            End If
            Return sTitle
        Catch ex As Exception
            sTitle = String.Empty
            Return sTitle
        End Try
    End Function
#End Region

#Region "Toolbar - Events"
    Private Sub buSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buSelect.Click
        If OnSelectAndUnSelect(grdCollection.SelectedObjects, True) Then
            OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
        ' Focus goes back to the catalog grid so the focus-dependent button state is checked
        ' against it again.
        grdCollection.Focus()
    End Sub
    Private Sub buUnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buUnSelect.Click
        If OnSelectAndUnSelect(grdSelection.SelectedObjects, False) Then
            OnRefreshControl()
        Else
            BaseApp.Current.EventMan.Display()
        End If
        grdSelection.Focus()
    End Sub
    Private Sub buFilterCollection_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles buFilterCollection.DropDownOpening
        ' The collection list is rebuilt each time the drop-down opens, so the counts follow the
        ' current data.
        SyncCollectionList()
    End Sub
    Private Sub mnuFilterCollectionAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterCollectionAll.Click
        ' Handles the fixed 'all collections' item and every item added by SyncCollectionList. An
        ' item without a Tag gives an empty name, which means all collections.
        Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim sTemaName As String = If(mnuItem.Tag Is Nothing, String.Empty, mnuItem.Tag.ToString)
        SyncByCollectionName(sTemaName)
    End Sub
    Private Sub TabFilter_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabFilter.SelectedTabChanged
        ' Switching type tab only rebuilds the catalog filter; no data is loaded.
        ApplyFilterCollection()
    End Sub
#End Region

    ''' <summary>
    ''' Lays out panMain with the tab bar and catalog grid in the main panel and the selection grid
    ''' in the detail panel; built in InitializeMoreComponent.
    ''' </summary>
    Private cMainSplitExtender As clSplitContainerExtender

#Region "Inizializza componente"
    ''' <summary>
    ''' Localized texts and layout are set up only at run time, not in the designer.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Inizializza grafica
        If Not BaseApp.DesignMode Then
            InitializeMoreComponent()
        End If
    End Sub
    ''' <summary>
    ''' Sets localized texts, tile views with multi-select and drag and drop on both grids, and the
    ''' split layout. Layout is suspended, then resumed in Finally even if a step throws.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
        Dim result As Boolean = False
        SuspendLayout()
        Try
            'dichiarazioni per internazionalizzazione
            P0.Text = BaseApp.GetString("Tutti")
            P0.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli in vigore per la raccolta selezionata")
            P1.Text = BaseApp.GetString("Pericolo")
            P1.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di pericolo in vigore")
            P2.Text = BaseApp.GetString("Divieto")
            P2.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di divieto in vigore")
            P3.Text = BaseApp.GetString("Obbligo")
            P3.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di obbligo in vigore")
            P9.Text = BaseApp.GetString("Altri cartelli")
            P9.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di altro tipo in vigore")
            buFilterCollection.Text = BaseApp.GetString("Raccolta: tutte")
            mnuFilterCollectionAll.Text = BaseApp.GetString("Tutte le raccolte")

            grdCollection.EmptyListMsg = BaseApp.GetString("Nessun cartello risponde ai criteri di filtro")
            labJunk01.Text = String.Concat(BaseApp.GetString("Cartelli selezionati"), ":")
            grdSelection.EmptyListMsg = BaseApp.GetString("Nessun cartello selezionato")

            buSelect.Text = String.Concat(BaseApp.GetString("Seleziona cartello"), "...")
            buSelect.ToolTipText = BaseApp.GetString("Aggiunge il cartello alla selezione")
            buUnSelect.Text = BaseApp.GetString("Rimuovi selezionato")
            buUnSelect.ToolTipText = BaseApp.GetString("Rimuove il cartello dalla selezione")
            'Definisco una modalità icona standard fra le opzioni
            grdCollection.View = View.Tile
            grdCollection.HideSelection = True
            grdCollection.MultiSelect = True

            grdCollection.IsSimpleDragSource = True
            grdCollection.IsSimpleDropSink = True
            'Definisco una modalità icona standard fra le opzioni
            grdSelection.View = View.Tile
            grdSelection.HideSelection = True
            grdSelection.MultiSelect = True

            grdSelection.IsSimpleDragSource = True
            grdSelection.IsSimpleDropSink = True

            cMainSplitExtender = New clSplitContainerExtender(panMain)
            cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(tabFilter)
            cMainSplitExtender.MainPanel.InnerControl = grdCollection
            cMainSplitExtender.DetailPanel.InnerControl = grdSelection
            cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun cartello selezionato")
            BaseApp.FixDefaultFont(Me.Controls)
            result = True
            Return result
        Catch ex As Exception
            result = False
            BaseApp.Current.GlobalLogger.Append(ex)
            Return result
        Finally
            ResumeLayout(False)
            PerformLayout()
        End Try
    End Function
#End Region

#Region "Proprietà - eventi"
    ''' <summary>
    ''' Campo selezionato a cui sono collegati i cartelli
    ''' </summary>
    ''' <remarks></remarks>
    Private rowSelectedARCampo As docFTVRSchedaARCampoRow = Nothing
    ''' <summary>
    ''' Field whose cartelli are edited. A different row marks the control for refresh and raises
    ''' SelectedARCampoChanged; the grids are refiltered only by OnRefreshControl.
    ''' </summary>
    Public Property SelectedRow() As docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow).SelectedRow
        Get
            Return Me.rowSelectedARCampo
        End Get
        Set(ByVal value As docFTVRSchedaARCampoRow)
            If Me.rowSelectedARCampo IsNot value Then
                Me.rowSelectedARCampo = value
                Me.boControlRefreshed = False
                OnSelectedARCampoChanged(rowSelectedARCampo)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Si scatena al cambiare del campo selezionato
    ''' </summary>
    ''' <remarks></remarks>
    Public Custom Event SelectedARCampoChanged As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow).SelectedRowChanged
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            ' Handlers are kept in the component's Events list under the string key
            ' 'SelectedARCampoChanged', the same key used by every accessor and by
            ' OnSelectedARCampoChanged.
            Dim handler As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            If handler Is Nothing Then
                Me.Events.AddHandler("SelectedARCampoChanged", value)
            Else
                Me.Events("SelectedARCampoChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            Dim handler As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("SelectedARCampoChanged", value)
            Else
                Me.Events("SelectedARCampoChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of docFTVRSchedaARCampoRow))
            ' The combined delegate is read again at raise time, so handlers added or removed
            ' since the last raise take effect.
            Dim handler As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    Protected Friend Overloads Sub OnSelectedARCampoChanged(ByVal row As docFTVRSchedaARCampoRow)
        ' Skips building event arguments when nobody is listening.
        If Me.Events("SelectedARCampoChanged") Is Nothing Then Exit Sub
        Dim args As New EventArgs(Of docFTVRSchedaARCampoRow)(row)
        RaiseEvent SelectedARCampoChanged(Me, args)
    End Sub

    Private frmReferenceForm As System.Windows.Forms.Form = Nothing
    ''' <summary>
    ''' Host form. When it is a tool window, the setter reloads Factory, both datasets and the
    ''' locale from its ExtraParameters, even when the same form is set again. Factory is set first,
    ''' and the dataset setters bind the grids and mark the control for refresh when the instance
    ''' changes.
    ''' </summary>
    Public Property ReferenceForm() As System.Windows.Forms.Form Implements IWinManagerToolWindowEditingControl.ReferenceForm
        Get
            Return frmReferenceForm
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            If Me.frmReferenceForm IsNot value Then
                Me.frmReferenceForm = value
                Me.boControlRefreshed = False
            End If
            If frmReferenceForm IsNot Nothing AndAlso TypeOf frmReferenceForm Is IWinManagerToolWindow Then
                Dim formTool As IWinManagerToolWindow = CType(frmReferenceForm, IWinManagerToolWindow)
                Me.Factory = CType(formTool.ExtraParameters("Factory"), Jallavik.DataObjects.Library.DataObjectFactory)
                Me.DataSourceReference = CType(formTool.ExtraParameters("DataSource"), DataSet)
                Me.DataSourceInternal = CType(formTool.ExtraParameters("DataSourceInternal"), cemfuDataSet)
                Me.LocalizzazioneDocumento = CType(formTool.ExtraParameters("LocalizzazioneDocumento"), String)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Se impostata a falso consente il refresh del control durante la visualizzazione
    ''' </summary>
    ''' <remarks></remarks>
    Private boControlRefreshed As Boolean = False
    ''' <summary>
    ''' Set to False when the form, datasets or field change and after accepted link changes;
    ''' OnRefreshControl sets it to its own result.
    ''' </summary>
    Public Property IsControlRefreshed() As Boolean Implements IWinManagerToolWindowEditingControl.IsControlRefreshed
        Get
            Return boControlRefreshed
        End Get
        Protected Set(ByVal value As Boolean)
            boControlRefreshed = value
        End Set
    End Property
    ''' <summary>
    ''' A request to enable becomes disabled when the field is not editable (IsEnabled). When
    ''' disabled, the tabs, catalog and label are hidden, the catalog panel is collapsed and the
    ''' selection grid is disabled. Returns the state actually applied.
    ''' </summary>
    Public Function OnEnableControl(ByVal boEnabled As Boolean) As Boolean Implements IWinManagerToolWindowEditingControl.OnEnableControl
        If boEnabled Then
            boEnabled = IsEnabled
        End If
        tabFilter.Visible = boEnabled
        grdCollection.Visible = boEnabled
        panMain.Panel1Collapsed = Not boEnabled

        grdSelection.Enabled = boEnabled
        buSelect.Enabled = boEnabled AndAlso grdCollection.Focused AndAlso grdCollection.SelectedObjects IsNot Nothing AndAlso grdCollection.SelectedObjects.Count > 0
        buUnSelect.Enabled = boEnabled AndAlso grdSelection.Focused AndAlso grdSelection.SelectedObjects IsNot Nothing AndAlso grdSelection.SelectedObjects.Count > 0
        labJunk01.Visible = boEnabled
        Return boEnabled
    End Function
    ''' <summary>
    ''' Rebuilds the selection filter, then, for an editable field, either does the first collection
    ''' load or just refilters the catalog. On first load with no default known, SyncCollectionList
    ''' picks the first group with cartelli and SyncByCollectionName loads it; if none is found, the
    ''' default stays empty and all collections are used. The result and IsControlRefreshed reflect
    ''' only the selection filter.
    ''' </summary>
    Public Function OnRefreshControl() As Boolean Implements IWinManagerToolWindowEditingControl.OnRefreshControl
        Dim result As Boolean = False
        Try
            result = ApplyFilterSelection()
            If IsEnabled Then
                If lisIsSyncCollection Is Nothing OrElse lisIsSyncCollection.Count = 0 Then
                    If String.IsNullOrEmpty(DefaultCollectionName) Then
                        SyncCollectionList()
                    End If
                    SyncByCollectionName(DefaultCollectionName)
                Else
                    ApplyFilterCollection()
                End If
            End If
            Return result
        Catch ex As Exception
            result = False
            BaseApp.Current.GlobalLogger.Append(ex)
            Return result
        Finally
            IsControlRefreshed = result
        End Try
    End Function
#End Region
End Class
End Namespace
