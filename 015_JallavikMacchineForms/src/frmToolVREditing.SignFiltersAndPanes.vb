' Backs the requirement-evaluation editing form's panes: it keeps the buFiltroRaccoltaCartelli
' dropdown in step with grouped cartello data, builds row-filter strings for the candidate and
' selected cartello grids, and rebuilds the condition checklist. OnRefreshPaneNode drives the
' flow: it calls OnEnablePaneNode, runs the loader for the pane that was hit, and records success
' in IsPaneRefreshed, so a pane that loaded once is skipped until its flag is cleared. For P2,
' ApplyFilterSelectedCartelli runs first. Then, if the pane is enabled, either
' SyncRiepilogoRaccolteCartelli and SyncCartelliByRaccolta run, or ApplyFilterCartelli does. Each
' method logs exceptions through GlobalLogger and reports success as a Boolean.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.PropertyTree
Imports Jallavik.Framework.UI.WinForms
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.Proxies

Partial Public Class frmToolVREditing
    Inherits DockContent
    Implements IWinManagerToolWindow

    ''' <summary>
    ''' Rebuilds the collection items in the dropdown from norCartelloGruppoView and keeps items
    ''' that already exist. Each existing item matched to a row is taken out of lisRaccolte, so
    ''' whatever is left at the end is stale and gets removed. Items whose Name lacks the prefix are
    ''' never touched. Returns False only when an exception is logged.
    ''' </summary>
    Public Function SyncRiepilogoRaccolteCartelli() As Boolean

        Dim lRet As Boolean = False

        Try

            ' Keyed by menu item Name. A duplicate Name throws on Add, which lands in the Catch
            ' and returns False.
            Dim lisRaccolte As New Dictionary(Of String, ToolStripMenuItem)
            Dim raccoltaItemPrefix As String = "mnuRaccoltaCartelli"

            'Memorizza le voci di menu relative alle raccolte correnti
            For Each lItem As ToolStripItem In Me.buFiltroRaccoltaCartelli.DropDownItems
                If TypeOf lItem Is ToolStripMenuItem AndAlso lItem.Name.StartsWith(raccoltaItemPrefix) Then
                    lisRaccolte.Add(lItem.Name, CType(lItem, ToolStripMenuItem))
                End If
            Next

            ' With no collection items present, the default is reset, so the first qualifying
            ' group found below becomes the new default.
            If lisRaccolte.Count = 0 Then Me.RaccoltaCartelliPredefinita = String.Empty

            ' The view is read only when the assistant's sync succeeds. Otherwise every existing
            ' prefixed item stays in lisRaccolte and is removed by the cleanup loop.
            If DataObjectFactoryAssistant.Instance(Me.Factory).SyncRiepilogoRaccolteCartelli(Me.DataSourceInternal, Me.LocalizzazioneDocumento) Then

                If Me.DataSourceInternal.norCartelloGruppoView.Rows.Count > 0 Then

                    For Each lRow As cemfuDataSet.norCartelloGruppoViewRow In Me.DataSourceInternal.norCartelloGruppoView.Rows

                        ' A null group becomes empty and a null total becomes 0. Both fail the
                        ' test below, so only named groups with at least one cartello get a menu
                        ' item.
                        Dim lGruppoTematico As String = If(lRow.IsGruppoTematicoNull, String.Empty, lRow.GruppoTematico)
                        Dim lNumCartelli As Integer = If(lRow.IsTotaleCartelliNull, 0, lRow.TotaleCartelli)

                        If Not String.IsNullOrEmpty(lGruppoTematico) AndAlso lNumCartelli > 0 Then

                            Dim lItemName As String = String.Concat(raccoltaItemPrefix, lGruppoTematico)
                            ' Chooses singular or plural. For example, group "A" with 1 gives "A
                            ' (1 cartello)" and with 3 gives "A (3 cartelli)".
                            Dim lItemText As String = BaseApp.GetStringFormat(If(lNumCartelli = 1, "{0} ({1} cartello)", "{0} ({1} cartelli)"), lGruppoTematico, lNumCartelli)
                            Dim lMenuItem As ToolStripMenuItem = Nothing

                            ' A new item gets the click handler, and its Tag holds the bare group
                            ' name, because its Name carries the prefix.
                            If Not lisRaccolte.TryGetValue(lItemName, lMenuItem) Then
                                lMenuItem = New ToolStripMenuItem(lItemText, Nothing, AddressOf mnuAllRaccolteCartelli_Click, lItemName)
                                lMenuItem.Tag = lGruppoTematico
                                Me.buFiltroRaccoltaCartelli.DropDownItems.Add(lMenuItem)
                            Else
                                ' A changed count alters the text. The group's
                                ' IsSyncRaccoltaCartelli flag is then cleared so its contents are
                                ' treated as out of date.
                                If lItemText <> lMenuItem.Text Then
                                    'Testo modificato: modifica il testo della voce di menu e setta SyncRaccoltaCartelli = false
                                    lMenuItem.Text = lItemText
                                    Me.IsSyncRaccoltaCartelli(lGruppoTematico) = False
                                End If
                                'RImuove dalla lista. Alla fine avremo solo i menu da eliminare
                                lisRaccolte.Remove(lItemName)
                            End If

                            ' The first qualifying group in row order becomes the default when
                            ' none is set.
                            If String.IsNullOrEmpty(Me.RaccoltaCartelliPredefinita) Then Me.RaccoltaCartelliPredefinita = lGruppoTematico

                            ' Only the item matching the current RaccoltaCartelli is checked.
                            ' Every other reused or new item is unchecked.
                            lMenuItem.Checked = lGruppoTematico = Me.RaccoltaCartelli

                        End If

                    Next

                End If

            End If

            ' Leftovers are groups that no longer qualify, or every prefixed item if the sync
            ' failed. Each is detached from the dropdown and its click handler unhooked.
            If lisRaccolte.Values.Count > 0 Then

                For Each lMenuItem As ToolStripMenuItem In lisRaccolte.Values
                    If Me.buFiltroRaccoltaCartelli.DropDownItems.Contains(lMenuItem) Then
                        Me.buFiltroRaccoltaCartelli.DropDownItems.Remove(lMenuItem)
                        RemoveHandler lMenuItem.Click, AddressOf mnuAllRaccolteCartelli_Click
                        lMenuItem = Nothing
                    End If
                Next

            End If

            lisRaccolte.Clear()

            lRet = True

        Catch ex As Exception

            lRet = False
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return lRet

    End Function

    ''' <summary>
    ''' Builds the row filter for grdCartelliRaccolte from four parts: localization, a Stato/Tipo
    ''' clause from the selected filter tab, the chosen collection, and an exclusion of cartelli
    ''' already linked to the selected VR. The filter is assigned in Finally only when lRet is True,
    ''' so after an outer exception the grid keeps its previous filter.
    ''' </summary>
    Public Function ApplyFilterCartelli() As Boolean

        Dim lRet As Boolean = False
        Dim lFilterCartelli As New Text.StringBuilder()

        Try

            Dim lCurrentTabFilter As Object = Me.tabFiltroCar.SelectedTab
            Dim lRelVRCartelli As cemfuDataSet.relVRCartelloRow() = If(Me.SelectedVR Is Nothing, Nothing, Me.SelectedVR.GetrelVRCartelloRows)

            'APplica localizzazione del documento
            If Me.LocalizzazioneDocumento = "IT" Then
                lFilterCartelli.Append(" (Localizzazione = 'IT' or Localizzazione is null) ")
            ElseIf Me.LocalizzazioneDocumento = "EN" Then
                lFilterCartelli.Append(" (Localizzazione = 'EN' ) ")
            Else
                lFilterCartelli.AppendFormat(" (Localizzazione = '{0}' OR Localizzazione = 'EN' ) ", Me.LocalizzazioneDocumento)
            End If

            ' Compares tabs by reference. P0Car shows every CRE row except type CAP, P1Car to
            ' P9Car each show one type, and any other tab adds no clause.
            If lCurrentTabFilter Is Me.P0Car Then
                lFilterCartelli.Append(" AND ((Stato = 'CRE') AND (Tipo <> 'CAP')) ")
            ElseIf lCurrentTabFilter Is Me.P1Car Then
                lFilterCartelli.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA1')) ")
            ElseIf lCurrentTabFilter Is Me.P2Car Then
                lFilterCartelli.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA2')) ")
            ElseIf lCurrentTabFilter Is Me.P3Car Then
                lFilterCartelli.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA3')) ")
            ElseIf lCurrentTabFilter Is Me.P9Car Then
                lFilterCartelli.Append(" AND ((Stato = 'CRE') AND (Tipo = 'CA9')) ")
            End If

            If Not String.IsNullOrEmpty(Me.RaccoltaCartelli) Then
                ' Doubles single quotes so the group name stays a valid filter literal, e.g. L'uso
                ' becomes 'L''uso'.
                Dim lRaccoltaCartelli As String = If(Me.RaccoltaCartelli.Contains("'"), Me.RaccoltaCartelli.Replace("'", "''"), Me.RaccoltaCartelli)
                lFilterCartelli.AppendFormat(" AND (GruppoTematico = '{0}') ", lRaccoltaCartelli)
            End If

            ' Joins the VR's relation rows to non-deleted norCartello rows of DataSourceReference
            ' and excludes their GUIDP_norCartelloMaster values. The candidate grid is therefore
            ' matched by master GUID, not by the linked row's own GUID.
            If lRelVRCartelli IsNot Nothing AndAlso lRelVRCartelli.Length > 0 Then

                Dim lFilterRelVRCartelli As Text.StringBuilder = Nothing

                Try

                    ' With masters g1 and g2 the clause becomes " AND (  GUID <> 'g1'  AND GUID <>
                    ' 'g2'  ) ". An empty join leaves the builder Nothing, and no clause is added.
                    For Each lGuid As Guid In (
                        From rel In lRelVRCartelli
                        Join car In CType(Me.DataSourceReference, cemfuDataSet).norCartello.Where(Function(car) (car.RowState <> DataRowState.Deleted)) On rel.GUID_norCartello Equals car.GUID Select car.GUIDP_norCartelloMaster)

                        If lFilterRelVRCartelli Is Nothing Then
                            lFilterRelVRCartelli = New Text.StringBuilder(String.Format(" GUID <> '{0}' ", lGuid.ToString))
                        Else
                            lFilterRelVRCartelli.AppendFormat(" AND GUID <> '{0}' ", lGuid.ToString)
                        End If

                    Next

                Catch ex As Exception
                    ' A failure while building the exclusion drops only that clause. The rest of
                    ' the filter is still applied and lRet still becomes True.
                    lFilterRelVRCartelli = Nothing
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally

                    If lFilterRelVRCartelli IsNot Nothing Then lFilterCartelli.AppendFormat(" AND ( {0} ) ", lFilterRelVRCartelli.ToString)

                End Try

            End If

            lRet = True

        Catch ex As Exception
            lRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If lRet AndAlso lFilterCartelli IsNot Nothing Then Me.grdCartelliRaccolte.BindingSourceFilter = lFilterCartelli.ToString
        End Try

        Return lRet

    End Function
    ''' <summary>
    ''' Builds the filter for grdCartelliSelezione as an OR of the GUID_norCartello values linked to
    ''' the selected VR, matched on the row's own GUID. With no VR, no links, or an exception, it
    ''' uses " GUID IS NULL ". The grid filter is therefore assigned on every path, and only the
    ''' return value shows the error.
    ''' </summary>
    Public Function ApplyFilterSelectedCartelli() As Boolean

        Dim lRet As Boolean = False
        Dim lFilterCartelli As Text.StringBuilder = Nothing

        Try

            Dim lRelVRCartelli As cemfuDataSet.relVRCartelloRow() = If(Me.SelectedVR Is Nothing, Nothing, Me.SelectedVR.GetrelVRCartelloRows)

            If lRelVRCartelli IsNot Nothing AndAlso lRelVRCartelli.Length > 0 Then

                For Each lGuid As Guid In (lRelVRCartelli.Select(Function(rel) rel.GUID_norCartello))

                    If lFilterCartelli Is Nothing Then
                        ' Two links g1 and g2 give " GUID = 'g1'  OR GUID = 'g2' ".
                        lFilterCartelli = New Text.StringBuilder(String.Format(" GUID = '{0}' ", lGuid.ToString))
                    Else
                        lFilterCartelli.AppendFormat(" OR GUID = '{0}' ", lGuid.ToString)
                    End If

                Next
            Else

                lFilterCartelli = New Text.StringBuilder(" GUID IS NULL ")

            End If

            lRet = True

        Catch ex As Exception
            lRet = False
            lFilterCartelli = New Text.StringBuilder(" GUID IS NULL ")
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            If lFilterCartelli IsNot Nothing Then Me.grdCartelliSelezione.BindingSourceFilter = lFilterCartelli.ToString
        End Try

        Return lRet

    End Function

    ''' <summary>
    ''' Creates the clPreviewRTF on first access and returns the same cRTFGenerator instance
    ''' afterwards.
    ''' </summary>
    Protected ReadOnly Property RTFGenerator As clPreviewRTF
        Get
            If Me.cRTFGenerator Is Nothing Then Me.cRTFGenerator = New clPreviewRTF()
            Return Me.cRTFGenerator
        End Get
    End Property
    ''' <summary>
    ''' Refreshes whatever pane node T1 currently has selected.
    ''' </summary>
    Protected Overridable Function OnRefreshPaneNode() As Boolean
        Return Me.OnRefreshPaneNode(Me.T1.SelectedPaneNode)
    End Function
    ''' <summary>
    ''' Acts only when the node is not yet marked refreshed. A False result is stored as not
    ''' refreshed, so that pane is retried on the next call, while a True result is skipped until
    ''' cleared. A null node or an already refreshed one returns True without work, and an
    ''' unrecognised node is marked refreshed.
    ''' </summary>
    Protected Overridable Function OnRefreshPaneNode(ByVal node As PaneNode) As Boolean

        Dim lRet As Boolean = False

        Try

            If node IsNot Nothing AndAlso Not Me.IsPaneRefreshed(node) Then

                'Abilita o meno il nodo o le pagine collegate
                Me.OnEnablePaneNode(node)

                If node Is Me.P0.PaneNode Then
                    lRet = Me.proRefreshDataVRCondList()
                ElseIf node Is Me.P1.PaneNode Then
                    'Aggiorna lista pericoli
                    Dim lFieldPericoli As String = If(Me.SelectedVR Is Nothing, BaseApp.GetString("Nessuna valutazione del requisito selezionata"), Me.RTFGenerator.GetVRFieldPericoli(Me.SelectedVR, True))
                    Me.labPericoli.Text = If(String.IsNullOrEmpty(lFieldPericoli), BaseApp.GetString("Nessun pericolo selezionato"), lFieldPericoli)
                    lRet = Me.ApplyFilterSelectedPericoli()

                    ' lRet reflects only ApplyFilterSelectedPericoli. The sync and filter calls
                    ' below change the candidate grid but not the result. With no per-group sync
                    ' flags yet, the default collection is resolved (synced only if empty) and
                    ' loaded; otherwise the existing filter is reapplied.
                    If Me.IsEnabled(node) Then
                        If Me.lisIsSyncRaccoltaPericoli Is Nothing OrElse Me.lisIsSyncRaccoltaPericoli.Count = 0 Then
                            If String.IsNullOrEmpty(Me.RaccoltaPericoliPredefinita) Then Me.SyncRiepilogoRaccoltePericoli()
                            Me.SyncPericoliByRaccolta(Me.RaccoltaPericoliPredefinita)
                        Else
                            Me.ApplyFilterPericoli()
                        End If
                    End If

                ElseIf node Is Me.P2.PaneNode Then
                    'Aggiorna lista cartelli
                    Dim lFindIcon As Image = Nothing
                    Dim lFieldSegnaletica As String = If(Me.SelectedVR Is Nothing, BaseApp.GetString("Nessuna valutazione del requisito selezionata"), Me.RTFGenerator.GetVRFieldSegnaletica(Me.SelectedVR, True, 0, Color.White, lFindIcon))
                    Me.labCartelli.Text = If(String.IsNullOrEmpty(lFieldSegnaletica), BaseApp.GetString("Nessun cartello selezionato"), lFieldSegnaletica)
                    ' Same sequence as the P1 branch, applied to cartelli: selected-grid filter
                    ' first, then either default collection loading or ApplyFilterCartelli when
                    ' the node is enabled.
                    lRet = Me.ApplyFilterSelectedCartelli()

                    If Me.IsEnabled(node) Then
                        If Me.lisIsSyncRaccoltaCartelli Is Nothing OrElse Me.lisIsSyncRaccoltaCartelli.Count = 0 Then
                            If String.IsNullOrEmpty(Me.RaccoltaCartelliPredefinita) Then Me.SyncRiepilogoRaccolteCartelli()
                            Me.SyncCartelliByRaccolta(Me.RaccoltaCartelliPredefinita)
                        Else
                            Me.ApplyFilterCartelli()
                        End If
                    End If

                ElseIf node Is Me.P3.PaneNode Then
                    lRet = Me.proRefreshDataVRStimaRischio
                ElseIf node Is Me.P4.PaneNode Then
                    lRet = Me.proRefreshDataVRPictures
                ElseIf node Is Me.P5.PaneNode Then
                    ' Updates labRequisiti with the same placeholder rules before reloading the
                    ' requisiti data.
                    Dim lFieldRequisiti As String = If(Me.SelectedVR Is Nothing, BaseApp.GetString("Nessuna valutazione del requisito selezionata"), Me.RTFGenerator.GetVRFieldRequisiti(Me.SelectedVR, True))
                    Me.labRequisiti.Text = If(String.IsNullOrEmpty(lFieldRequisiti), BaseApp.GetString("Nessun requisito selezionato"), lFieldRequisiti)
                    lRet = Me.proRefreshDataVRRequisiti
                Else
                    lRet = True
                End If

                ' Records the outcome so the next refresh of this node is skipped only after
                ' success.
                Me.IsPaneRefreshed(node) = lRet
            Else
                lRet = True
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            lRet = False
        End Try

        Return lRet

    End Function

    ''' <summary>
    ''' Works as a set of refreshed nodes. The getter returns False while the list is absent or
    ''' empty. A True value adds the node once, and False removes it. Setting any value with a
    ''' Nothing node while the list exists discards the whole list, resetting every pane. A Nothing
    ''' node with no list, or False with no list, does nothing.
    ''' </summary>
    Protected Overridable Property IsPaneRefreshed(ByVal node As PaneNode) As Boolean
        Get
            Dim lRet As Boolean = False
            If Me.lisIsPaneRefreshed IsNot Nothing AndAlso Me.lisIsPaneRefreshed.Count > 0 Then
                lRet = Me.lisIsPaneRefreshed.Contains(node)
            End If
            Return lRet
        End Get
        Set(ByVal value As Boolean)

            If Me.lisIsPaneRefreshed Is Nothing Then
                If value AndAlso node IsNot Nothing Then
                    Me.lisIsPaneRefreshed = New List(Of PaneNode) From {node}
                End If
            Else

                If node Is Nothing Then
                    Me.lisIsPaneRefreshed.Clear()
                    Me.lisIsPaneRefreshed = Nothing
                Else
                    If value Then
                        If Not Me.lisIsPaneRefreshed.Contains(node) Then Me.lisIsPaneRefreshed.Add(node)
                    Else
                        If Me.lisIsPaneRefreshed.Contains(node) Then Me.lisIsPaneRefreshed.Remove(node)
                    End If
                End If

            End If

        End Set
    End Property


    ''' <summary>
    ''' Maps IsEnabled(node) onto each pane's controls. Select and unselect labels are enabled only
    ''' when the pane is enabled, their grid has focus, and it has a selection. Disabling P3 hides
    ''' its three panels, but enabling does not show them again here. P4 has no controls to change.
    ''' </summary>
    Protected Overridable Function OnEnablePaneNode(ByVal node As PaneNode) As Boolean

        Dim lRet As Boolean = False

        Try

            If node IsNot Nothing Then

                Dim lEnable As Boolean = Me.IsEnabled(node)

                If node Is Me.P0.PaneNode Then
                    Me.lisConds.Enabled = lEnable
                ElseIf node Is Me.P1.PaneNode Then
                    Me.tabFiltroPer.Visible = lEnable
                    Me.grdPericoliRaccolte.Visible = lEnable
                    Me.panPericoli.Panel1Collapsed = Not lEnable
                    Me.grdPericoliSelezione.Enabled = lEnable
                    Me.labSelectPericolo.Enabled = lEnable AndAlso Me.grdPericoliRaccolte.Focused AndAlso Me.grdPericoliRaccolte.SelectedObjects IsNot Nothing AndAlso Me.grdPericoliRaccolte.SelectedObjects.Count > 0
                    Me.labUnSelectPericolo.Enabled = lEnable AndAlso Me.grdPericoliSelezione.Focused AndAlso Me.grdPericoliSelezione.SelectedObjects IsNot Nothing AndAlso Me.grdPericoliSelezione.SelectedObjects.Count > 0
                    Me.labJunk02.Visible = lEnable
                ElseIf node Is Me.P2.PaneNode Then
                    Me.tabFiltroCar.Visible = lEnable
                    Me.grdCartelliRaccolte.Visible = lEnable
                    Me.panCartelli.Panel1Collapsed = Not lEnable
                    Me.grdCartelliSelezione.Enabled = lEnable
                    Me.labSelectCartello.Enabled = lEnable AndAlso Me.grdCartelliRaccolte.Focused AndAlso Me.grdCartelliRaccolte.SelectedObjects IsNot Nothing AndAlso Me.grdCartelliRaccolte.SelectedObjects.Count > 0
                    Me.labUnSelectCartello.Enabled = lEnable AndAlso Me.grdCartelliSelezione.Focused AndAlso Me.grdCartelliSelezione.SelectedObjects IsNot Nothing AndAlso Me.grdCartelliSelezione.SelectedObjects.Count > 0
                    Me.labJunk01.Visible = lEnable
                ElseIf node Is Me.P3.PaneNode Then
                    Me.uSR1.Visible = lEnable
                    Me.uISOSR1.Visible = lEnable
                    Me.uSR2.Visible = lEnable
                    Me.uISOSR2.Visible = lEnable
                    If Not lEnable Then
                        Me.panSR1.Visible = False
                        Me.panSR2.Visible = False
                        Me.panSRInfo.Visible = False
                    End If
                ElseIf node Is Me.P4.PaneNode Then
                ElseIf node Is Me.P5.PaneNode Then
                    Me.grdRequisiti.Enabled = lEnable
                    Me.panRequisiti.Panel2Collapsed = Not lEnable
                Else
                    lRet = True
                End If

            Else
                lRet = True
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            lRet = False
        End Try

        Return lRet

    End Function

    ''' <summary>
    ''' Forwards the field type to the master window's "SpecialEditing" command delegate, with
    ''' iFieldType wrapped in EventArgs(Of enASFieldTypes). Nothing happens if the master is not an
    ''' IWinManagerReferenceWindow or the delegate is not an EventHandler(Of EventArgs).
    ''' </summary>
    Protected Overridable Sub OnSpecialEditing(iFieldType As enASFieldTypes)
        If Me.CurrentMasterContent IsNot Nothing AndAlso TypeOf Me.CurrentMasterContent Is IWinManagerReferenceWindow Then
            Dim lEventHandler As EventHandler(Of EventArgs) = TryCast(DirectCast(Me.CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("SpecialEditing"), EventHandler(Of EventArgs))
            If lEventHandler IsNot Nothing Then
                Dim lEventArgs As New EventArgs(Of enASFieldTypes)(iFieldType)
                lEventHandler(Me, lEventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Title format is "schedaCI : vrCI - currentCI - [tab]". The scheda part falls back to Scheda
    ''' when its CI is null, and missing values show "&lt;null&gt;", e.g. "S1 : V2 - D3 - [Tab]".
    ''' Any exception yields the generic title, and Finally writes the result to both TabText and
    ''' Text.
    ''' </summary>
    Protected Overridable Sub proRefreshFormTitle()

        Dim lFormTitle As String = String.Empty
        Try
            Dim lKeyDescr As String = String.Empty
            If Me.SelectedVR IsNot Nothing Then
                Dim lSch As cemfuDataSet.RequisitoRow = Me.SelectedVR.docFTASSchedaRow.RequisitoRow
                Dim lSchCI As String = If(lSch Is Nothing, "<null>", If(lSch.IsCINull, lSch.Scheda, lSch.CI))
                Dim lValCI As String = If(Me.SelectedVR.IsCINull, "<null>", Me.SelectedVR.CI)
                Dim lCurCI As String = If(Me.CurrentMasterContent IsNot Nothing AndAlso TypeOf Me.CurrentMasterContent Is frmDoc, DirectCast(Me.CurrentMasterContent, frmDoc).CI, "<null>")
                Dim lTabText As String = Me.barSelection.ActiveBand.Text
                lFormTitle = String.Format("{0} : {1} - {2} - [{3}]", lSchCI, lValCI, lCurCI, lTabText)
            Else
                Dim lCurCI As String = If(Me.CurrentMasterContent IsNot Nothing AndAlso TypeOf Me.CurrentMasterContent Is frmDoc, DirectCast(Me.CurrentMasterContent, frmDoc).CI, "<null>")
                Dim lTabText As String = Me.barSelection.ActiveBand.Text
                lFormTitle = BaseApp.GetStringFormat("Nessuna selezione - {0} - [{1}]", lCurCI, lTabText)
            End If
        Catch ex As Exception
            lFormTitle = BaseApp.GetString("Modifica dati valutazione del requisito")
        Finally
            Me.TabText = lFormTitle
            Me.Text = lFormTitle
        End Try

    End Sub
    ''' <summary>
    ''' ItemCheck is unhooked while the list is rebuilt so the programmatic SetItemChecked calls do
    ''' not reach lisConds_ItemCheck. Finally re-adds it even after an error. When Tipologia is
    ''' "CKL" the checklist stays empty.
    ''' </summary>
    Protected Overridable Function proRefreshDataVRCondList() As Boolean

        RemoveHandler Me.lisConds.ItemCheck, AddressOf lisConds_ItemCheck

        Try

            Me.lisCondVR.Clear()
            Me.lisConds.Items.Clear()

            If Me.Tipologia <> "CKL" Then

                Try
                    If Me.SelectedVR IsNot Nothing AndAlso Not Me.SelectedVR.IsCondizioniNull Then
                        ' Splits on USERCONDS_SEP and drops empty pieces. A non-empty value
                        ' without the separator is added whole. Parse errors are logged and the
                        ' list is still built.
                        Dim lCondizioni As String = Me.SelectedVR.Condizioni.Trim
                        If lCondizioni.Length > 0 AndAlso lCondizioni.Contains(USERCONDS_SEP) Then
                            Me.lisCondVR.AddRange(lCondizioni.Split(New String() {USERCONDS_SEP}, StringSplitOptions.RemoveEmptyEntries))
                        ElseIf Not String.IsNullOrEmpty(lCondizioni) Then
                            Me.lisCondVR.Add(lCondizioni)
                        End If
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

                ' Order is defaults, then the VR's own conditions, then global and system-user
                ' conditions. The last two groups skip entries already present.
                Me.lisConds.Items.AddRange(Me.lisCondDefault.ToArray)

                If Me.lisCondVR.Count > 0 Then
                    Me.lisConds.Items.AddRange(Me.lisCondVR.ToArray)
                End If

                If Me.lisCondGlobal.Count > 0 Then
                    For Each lCondizione As String In Me.lisCondGlobal
                        If Not Me.lisConds.Items.Contains(lCondizione) Then Me.lisConds.Items.Add(lCondizione)
                    Next
                End If

                If Me.lisCondSystemUser.Count > 0 Then
                    For Each lCondizione As String In Me.lisCondSystemUser
                        If Not Me.lisConds.Items.Contains(lCondizione) Then Me.lisConds.Items.Add(lCondizione)
                    Next
                End If

                ' The three flCondOp flags set the first three positions by index, and these come
                ' from lisCondDefault first. A null flag unchecks its position.
                If Me.SelectedVR IsNot Nothing AndAlso Me.lisConds.Items.Count >= 3 Then
                    If Not Me.SelectedVR.IsflCondOp01Null Then
                        Me.lisConds.SetItemChecked(0, Me.SelectedVR.flCondOp01)
                    Else
                        Me.lisConds.SetItemChecked(0, False)
                    End If
                    If Not Me.SelectedVR.IsflCondOp02Null Then
                        Me.lisConds.SetItemChecked(1, Me.SelectedVR.flCondOp02)
                    Else
                        Me.lisConds.SetItemChecked(1, False)
                    End If
                    If Not Me.SelectedVR.IsflCondOp03Null Then
                        Me.lisConds.SetItemChecked(2, Me.SelectedVR.flCondOp03)
                    Else
                        Me.lisConds.SetItemChecked(2, False)
                    End If
                    If Me.lisCondVR.Count > 0 Then
                        For Each lCondizione As String In Me.lisCondVR
                            ' IndexOf returns the first match, so a VR condition equal to an
                            ' earlier entry checks that earlier position instead of its own copy.
                            Dim lIndex As Integer = Me.lisConds.Items.IndexOf(lCondizione)
                            If lIndex >= 0 Then
                                Me.lisConds.SetItemChecked(lIndex, True)
                            End If
                        Next
                    End If
                End If

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            Return False
        Finally
            AddHandler Me.lisConds.ItemCheck, AddressOf lisConds_ItemCheck
        End Try

        Return True

    End Function

End Class
