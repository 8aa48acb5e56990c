' Refreshes and edits the currently selected entry (SelectedVR) in a docked tool window:
' requirement checkboxes, initial and final risk estimates, attached pictures, condition flags,
' and moving hazard rows between two grids. The refresh methods read the row and the shared
' dataset in DataSourceReference and fill controls, detaching the matching change handlers first
' so the refresh does not write back to the data. The handlers go the other way: they write into
' the row or its relation tables and call OnSpecialEditing to report which kind of field changed.
' Selection changes are passed to command delegates fetched from CurrentMasterContent, and the
' affected pane is then marked for refresh. Condition lists are read from and saved to user
' configuration as one separator-joined string.
#Region " Imports "

Imports System.Text
Imports Jallavik.Framework
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Jallavik.Macchine.Core.Export
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.Framework.App
Imports Jallavik.Framework.DB
Imports Jallavik.Framework.Export
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.UI
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports Jallavik.Framework.UI.Dialog
Imports Jallavik.Framework.UI.Events
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Core.UI

#End Region

#Region " frmToolVREditing "

Partial Public Class frmToolVREditing
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    Implements IWinManagerToolWindow

#Region " Constants "

    ''' <summary>
    ''' Separator searched for and split on when a stored condition string is read; a stored value
    ''' that lacks it is kept whole as one condition, so "A;B" with no space stays a single item.
    ''' </summary>
    Public Const USERCONDS_SEP = "; "

#End Region

#Region " Overridable Methods "

    ''' <summary>
    ''' Clears every check and then re-checks each requirement linked to the selected entry, by
    ''' finding the requirement GUID in the grid's binding source and mapping that row to its list
    ''' item. It returns False after logging if anything throws, and True otherwise, including when
    ''' nothing is selected.
    ''' </summary>
    Protected Overridable Function proRefreshDataVRRequisiti() As Boolean

        Dim boRetVal As Boolean

        ' Detached because checking items from code would otherwise reach priToggleRequisito,
        ' which adds relation rows and raises OnSpecialEditing as if the user had edited.
        RemoveHandler grdRequisiti.CheckStatePutting, AddressOf grdRequisiti_CheckStatePutting
        Try

            ' Unchecks everything first so requirements of the previously selected entry never
            ' stay checked; with no selection the grid ends fully unchecked.
            Me.grdRequisiti.CheckUnCheckAll(False)

            If Me.SelectedVR IsNot Nothing Then

                For Each drRelRequisito As cemfuDataSet.relVRRequisitoRow In Me.SelectedVR.GetrelVRRequisitoRows

                    Dim gGUIDRequisito As Guid = drRelRequisito.GUID_Requisito
                    ' Find returns a negative index when the GUID is not in the binding source,
                    ' and the result is also compared with the list's item count before it is
                    ' used.
                    Dim index As Integer = Me.grdRequisiti.BindingSourceInstance.Find(Me.grdRequisiti.PrimaryKeyName, gGUIDRequisito)
                    If index >= 0% And index < Me.grdRequisiti.Items.Count Then

                        ' ModelToItem can give Nothing for a bound row that has no list item, so
                        ' the check state is only set when an item comes back.
                        Dim oItem As BrightIdeasSoftware.OLVListItem = Me.grdRequisiti.ModelToItem(Me.grdRequisiti.BindingSourceInstance.Item(index))
                        If oItem IsNot Nothing Then

                            oItem.CheckState = CheckState.Checked

                        End If

                    End If

                Next

            End If

            boRetVal = True

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            ' Re-attached in Finally so that user clicks are handled again even after a failed
            ' refresh.
            AddHandler grdRequisiti.CheckStatePutting, AddressOf grdRequisiti_CheckStatePutting

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' Resets all four estimate controls, then for the initial and the final estimate picks the ISO
    ''' or the CALVIVAN editor from the stored text, loads it, and lets the matching priRefreshSR
    ''' overload set visibility, label and icon. Both ValueChanged handlers are detached so that
    ''' loading values does not write back to the row or flag an edit.
    ''' </summary>
    Protected Overridable Function proRefreshDataVRStimaRischio() As Boolean

        Dim boRetVal As Boolean

        RemoveHandler uSR1.ValueChanged, AddressOf uSR_ValueChanged
        RemoveHandler uISOSR1.ValueChanged, AddressOf uISOSR_ValueChanged
        RemoveHandler uSR2.ValueChanged, AddressOf uSR_ValueChanged
        RemoveHandler uISOSR2.ValueChanged, AddressOf uISOSR_ValueChanged
        Try

            ' Nulled first so that no value from the previous entry remains when nothing is
            ' selected or a field is null.
            Me.uSR1.SetNull()
            Me.uISOSR1.SetNull()
            Me.uSR2.SetNull()
            Me.uISOSR2.SetNull()

            If Me.SelectedVR IsNot Nothing Then

                ' A null field becomes an empty string and a non-null one is trimmed, so a
                ' whitespace-only estimate like "  " also takes the empty branch and shows a blank
                ' ISO editor.
                Dim sStima As String

                'Determina la SR Iniziale ed assegnala
                sStima = If(Me.SelectedVR.IsStimaRischioInizialeNull, String.Empty, Me.SelectedVR.StimaRischioIniziale.Trim)

                ' Hidden here and shown again if either estimate uses the CALVIVAN format; this
                ' reset only runs while an entry is selected.
                panSRInfo.Visible = False
                If Not String.IsNullOrEmpty(sStima) Then

                    ' An estimate containing "SRv3" is handled by the ISO parser and control;
                    ' any other non-empty text goes to the CALVIVAN control, which also shows
                    ' panSRInfo.
                    If (sStima.Contains("SRv3")) Then

                        ' The parser is built from the full stored text; priRefreshSR reads its
                        ' required-action text and 24x24 image for labSR1 and picSR1.
                        Dim pars As New clISOStimaParser(sStima)

                        Me.uISOSR1.Source = sStima
                        Me.priRefreshSR(pars, 1)

                    Else

                        ' Any non-empty text without the "SRv3" marker, for example "abc", is
                        ' handed to the CALVIVAN parser and control.
                        Dim pars As New clCALVIVANStimaParser(sStima)

                        panSRInfo.Visible = True
                        Me.uSR1.ValoreDB = sStima
                        Me.priRefreshSR(pars, 1)

                    End If

                Else

                    ' No initial estimate: the ISO editor is shown empty while the CALVIVAN
                    ' control and panSR1 are hidden.
                    Me.priRefreshSR(1)

                End If

                'Determina la SR Finale ed assegnala
                sStima = If(Me.SelectedVR.IsStimaRischioFinaleNull, String.Empty, Me.SelectedVR.StimaRischioFinale.Trim)

                ' Same rule for the final estimate; index 2 targets the second set of controls.
                ' panSRInfo is not hidden again here, so it stays visible if the initial estimate
                ' already showed it.
                If Not String.IsNullOrEmpty(sStima) Then

                    If (sStima.Contains("SRv3")) Then

                        Dim pars As New clISOStimaParser(sStima)

                        Me.uISOSR2.Source = sStima
                        Me.priRefreshSR(pars, 2)

                    Else

                        Dim pars As New clCALVIVANStimaParser(sStima)

                        panSRInfo.Visible = True
                        Me.uSR2.ValoreDB = sStima
                        Me.priRefreshSR(pars, 2)

                    End If

                Else

                    ' Empty final estimate leaves the ISO editor visible and hides uSR2 and
                    ' panSR2.
                    Me.priRefreshSR(2)

                End If

            End If

            boRetVal = True

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            ' Restored in Finally so that user edits reach the row again even if parsing threw.
            AddHandler uSR1.ValueChanged, AddressOf uSR_ValueChanged
            AddHandler uISOSR1.ValueChanged, AddressOf uISOSR_ValueChanged
            AddHandler uSR2.ValueChanged, AddressOf uSR_ValueChanged
            AddHandler uISOSR2.ValueChanged, AddressOf uISOSR_ValueChanged

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' Makes one pass over relRTFAllegato and builds three strings: a GUID filter over every
    ''' linked, non-deleted BLOB; the joined descriptions of the selected entry's images; and a GUID
    ''' filter over the selected entry's BLOBs only. With a selection these go into labAllegati and
    ''' the Tag of the two picture tabs, and the image grid filter is then re-read from
    ''' GetFilterImmagini. Without a selection the picture commands are disabled and P1Pic is
    ''' hidden.
    ''' </summary>
    Protected Overridable Function proRefreshDataVRPictures() As Boolean

        Dim boRetVal As Boolean

        Try

            Dim defDS As cemfuDataSet = DirectCast(Me.DataSourceReference, cemfuDataSet)

            'Pictures
            Dim tFiltroPic As StringBuilder = Nothing
            Dim tFiltroPicRows As StringBuilder = Nothing
            Dim tFiltroNoPicRows As StringBuilder = Nothing
            ' Guid.Empty is used when nothing is selected; the per-entry builders are ignored in
            ' that case because only the selected branch below reads them.
            Dim gGUIDPRTF As Guid = If(Me.SelectedVR Is Nothing, Guid.Empty, Me.SelectedVR.GUID)

            For Each drRelRTF As cemfuDataSet.relRTFAllegatoRow In defDS.relRTFAllegato

                ' Deleted rows are skipped because reading fields of a DataRow in Deleted state
                ' throws.
                If drRelRTF.RowState = DataRowState.Deleted Then Continue For

                'Filtra per le immagini collegate
                If drRelRTF.fraBLOBRow IsNot Nothing AndAlso drRelRTF.fraBLOBRow.RowState <> DataRowState.Deleted Then

                    Dim drBLOB As cemfuDataSet.fraBLOBRow = drRelRTF.fraBLOBRow

                    'Aggiorna i Grafici di Avanzamento
                    If tFiltroPicRows Is Nothing Then
                        ' Builds a filter expression one GUID at a time; two BLOBs a and b give "
                        ' GUID = 'a'  OR GUID = 'b' ".
                        tFiltroPicRows = New StringBuilder(String.Format(" GUID = '{0}' ", drBLOB.GUID.ToString))
                    Else
                        tFiltroPicRows.AppendFormat(" OR GUID = '{0}' ", drBLOB.GUID.ToString)
                    End If

                    'Aggiorna le DS della VR corrente
                    If drRelRTF.GUIDP_RTFField = gGUIDPRTF Then

                        Dim tImmaginiDS As String = String.Empty

                        'Aggiorna le DS delle immagini
                        If Not drRelRTF.IsDSNull Then

                            ' The relation's own DS takes precedence; the BLOB's DS, checked by
                            ' column name, is only the fallback.
                            tImmaginiDS = drRelRTF.DS

                        ElseIf Not drBLOB.IsNull("DS") Then

                            tImmaginiDS = drBLOB.DS

                        End If

                        'Accoda la DS solo se Presente
                        If Not String.IsNullOrEmpty(tImmaginiDS) Then
                            If tFiltroPic Is Nothing Then

                                tFiltroPic = New StringBuilder(tImmaginiDS)

                            Else

                                ' Later descriptions are appended after a space and a newline, one
                                ' per line in labAllegati.
                                tFiltroPic.AppendFormat(" {0}{1}", Environment.NewLine, tImmaginiDS)

                            End If
                        End If

                        'Aggiorna i Grafici della VR corrente
                        If tFiltroNoPicRows Is Nothing Then

                            tFiltroNoPicRows = New StringBuilder(String.Format(" GUID = '{0}' ", drBLOB.GUID.ToString))

                        Else

                            tFiltroNoPicRows.AppendFormat(" OR GUID = '{0}' ", drBLOB.GUID.ToString)

                        End If

                    End If

                End If

            Next

            If Me.SelectedVR IsNot Nothing Then

                'Gestione Pictures
                Dim tTitle As String = BaseApp.GetStringFormat("Immagini in '{0}'", Me.SelectedVR.CI)
                ' Fallbacks when builders stayed empty: with no linked images at all the first tab
                ' filters on type PIC, and with none for this entry the second tab uses a filter
                ' matching only rows with a null GUID.
                Dim tFiltroP0Pic As String = If(tFiltroPicRows Is Nothing, " Tipo = 'PIC' ", tFiltroPicRows.ToString)
                Dim tFiltroP1Pic As String = If(tFiltroNoPicRows Is Nothing, " GUID is null ", tFiltroNoPicRows.ToString)

                labAllegati.Text = If(tFiltroPic Is Nothing, String.Empty, tFiltroPic.ToString)
                panPictures.Text = tTitle
                panPictures.Caption = tTitle

                P0Pic.Tag = tFiltroP0Pic

                P1Pic.Text = tTitle
                P1Pic.Tag = tFiltroP1Pic

                P1Pic.Visible = True
                labAddPicture.Enabled = True
                ' Process and save are enabled only while the image grid has a selected row;
                ' adding needs only a selected entry.
                labProPicture.Enabled = Me.grdImmagini.SelectedIndex >= 0%
                labSavePicture.Enabled = Me.grdImmagini.SelectedIndex >= 0%
                panPictures.Visible = True

                'Refresh del Filtro Grid BindingSrc (pre spostamento)
                Me.grdImmagini.BindingSourceFilter = Me.GetFilterImmagini

            Else

                labAddPicture.Enabled = False
                labProPicture.Enabled = False
                labSavePicture.Enabled = False
                panPictures.Visible = False

                ' P1Pic is about to be hidden, so if it is the active tab it is switched to P0Pic
                ' first; that switch takes the place of the direct filter refresh done in the Else
                ' branch.
                If tabFiltroPic.SelectedTab Is P1Pic Then

                    tabFiltroPic.SelectedTab = P0Pic

                Else
                    'Refresh del Filtro Grid BindingSrc
                    Me.grdImmagini.BindingSourceFilter = Me.GetFilterImmagini
                End If

                ' Hidden only after the tab switch, so the hidden tab is never left selected.
                P1Pic.Visible = False

            End If

            boRetVal = True

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' Fetches a command delegate from the master window, one for selecting and one for
    ''' unselecting, and invokes it once per hazard row in the selection, passing the selected entry
    ''' and CancelEventArgs that start as cancelled. A handler must clear Cancel to report success;
    ''' the loop stops at the first row left cancelled. Example: three rows where the second stays
    ''' cancelled give a count of 1, return True, and the third is never passed. A True result marks
    ''' P1's pane as needing refresh.
    ''' </summary>
    Protected Overridable Function OnSelectAndUnSelectPericoli(ByVal lisSelection As System.Collections.IList, ByVal boSelect As Boolean) As Boolean

        Dim boRetVal As Boolean

        Try

            'Esamina la Lista dei Pericoli quando ci sono oggetti selezionati
            If lisSelection IsNot Nothing AndAlso lisSelection.Count > 0% Then

                Dim OnSelectionHandler As EventHandler(Of EventArgs)

                If boSelect Then
                    ' DirectCast throws if the master content does not implement
                    ' IWinManagerReferenceWindow; the Catch logs it and the method returns False.
                    OnSelectionHandler = DirectCast(Me.CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("SelectMasterPericolo")
                Else
                    OnSelectionHandler = DirectCast(Me.CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("UnSelectShadowPericolo")
                End If

                'Genera l'Assegnazione solo se c'è l'evento
                'altrimenti è utile in fase di dragging
                If OnSelectionHandler IsNot Nothing Then

                    Dim intCountSuccess As Integer

                    ' The Using block disposes the wait-cursor object even if a delegate throws
                    ' partway through the loop.
                    Using New clWaitCursor

                        For Each oSelection As Object In lisSelection

                            'Selezione l'Oggetto associato alla riga
                            If oSelection IsNot Nothing AndAlso TypeOf (oSelection) Is DataRowView Then

                                Dim dr As DataRow = DirectCast(oSelection, DataRowView).Row

                                If dr IsNot Nothing AndAlso TypeOf (dr) Is cemfuDataSet.norPericoloRow Then

                                    Dim drNorPericolo As cemfuDataSet.norPericoloRow = DirectCast(dr, cemfuDataSet.norPericoloRow)
                                    Dim rowArgs As New CancelEventArgs(Of cemfuDataSet.norPericoloRow)(drNorPericolo)
                                    ' Cancel starts True so a handler that ignores the row counts
                                    ' as a failure rather than a success.
                                    rowArgs.Cancel = True

                                    'Generala Selezione della riga
                                    '2014-03-21: Passa sempre il SelectedCES anche in Editing in Put (prima era Me.CESMasterFrameRow)
                                    OnSelectionHandler.Invoke(Me.SelectedVR, rowArgs)

                                    'Conteggia le Sottostrutture selezionate con successo
                                    If rowArgs.Cancel Then Exit For
                                    intCountSuccess += 1

                                End If

                            End If

                        Next

                    End Using

                    ' True as soon as at least one row succeeded, even if a later row stopped the
                    ' loop.
                    boRetVal = intCountSuccess > 0

                End If

            End If

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            ' The pane is flagged only on success; callers then call OnRefreshPaneNode for the
            ' same pane.
            If boRetVal Then
                Me.IsPaneRefreshed(P1.PaneNode) = False
            End If

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' Same pattern as OnSelectAndUnSelectPericoli, applied to sign rows with the matching Cartello
    ''' commands, and a True result flags P2's pane instead of P1's.
    ''' </summary>
    Protected Overridable Function OnSelectAndUnSelectCartelli(ByVal lisSelection As System.Collections.IList, ByVal boSelect As Boolean) As Boolean

        Dim boRetVal As Boolean

        Try

            'Esamina la Lista dei Cartelli quando ci sono oggetti selezionati
            If lisSelection IsNot Nothing AndAlso lisSelection.Count > 0% Then

                Dim OnSelectionHandler As EventHandler(Of EventArgs)

                If boSelect Then
                    OnSelectionHandler = DirectCast(Me.CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("SelectMasterCartello")
                Else
                    OnSelectionHandler = DirectCast(Me.CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("UnSelectShadowCartello")
                End If

                'Genera l'Assegnazione solo se c'è l'evento
                'altrimenti è utile in fase di dragging
                If OnSelectionHandler IsNot Nothing Then

                    Dim intCountSuccess As Integer

                    Using New clWaitCursor

                        For Each oSelection As Object In lisSelection

                            'Selezione l'Oggetto associato alla riga
                            If oSelection IsNot Nothing AndAlso TypeOf (oSelection) Is DataRowView Then

                                Dim dr As DataRow = DirectCast(oSelection, DataRowView).Row

                                If dr IsNot Nothing AndAlso TypeOf (dr) Is cemfuDataSet.norCartelloRow Then

                                    Dim drNorCartello As cemfuDataSet.norCartelloRow = DirectCast(dr, cemfuDataSet.norCartelloRow)
                                    ' Starts cancelled, like the hazard version: the delegate must
                                    ' clear Cancel for the row to count.
                                    Dim rowArgs As New CancelEventArgs(Of cemfuDataSet.norCartelloRow)(drNorCartello)
                                    rowArgs.Cancel = True

                                    'Generala Selezione della riga
                                    '2014-03-21: Passa sempre il SelectedCES anche in Editing in Put (prima era Me.CESMasterFrameRow)
                                    OnSelectionHandler.Invoke(Me.SelectedVR, rowArgs)

                                    'Conteggia le Sottostrutture selezionate con successo
                                    If rowArgs.Cancel Then Exit For
                                    intCountSuccess += 1

                                End If

                            End If

                        Next

                    End Using

                    ' At least one row must succeed; a first row left cancelled gives 0 and
                    ' returns False.
                    boRetVal = intCountSuccess > 0

                End If

            End If

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            If boRetVal Then
                Me.IsPaneRefreshed(P2.PaneNode) = False
            End If

        End Try

        Return boRetVal

    End Function

#End Region

#Region " Methods "

    ''' <summary>
    ''' Rebuilds lisCondGlobal from the current user's USERCONDS setting and lisCondSystemUser from
    ''' the system user's. Example: "A; B; " contains the separator and splits, with empty entries
    ''' dropped, into "A" and "B"; "A" alone is added as one item; an empty value leaves the list
    ''' empty.
    ''' </summary>
    Protected Friend Function proLoadCondList() As Boolean

        Dim boRetVal As Boolean

        Try

            'Organizza la lista CONDGLOBAL
            Me.lisCondGlobal.Clear()

            Dim sCondList As String = clUtente.CurrentUser.Configurazione(USERCONDS)

            If sCondList.Length > 0% AndAlso sCondList.Contains(USERCONDS_SEP) Then
                Me.lisCondGlobal.AddRange(sCondList.Split(New String() {USERCONDS_SEP}, StringSplitOptions.RemoveEmptyEntries))
            ElseIf Not String.IsNullOrEmpty(sCondList) Then
                Me.lisCondGlobal.Add(sCondList)
            End If

            'Organizza la lista CONDSYSTEM
            Me.lisCondSystemUser.Clear()

            ' Same parsing as above, applied to the system user's configuration.
            sCondList = clUtente.SystemUser.Configurazione(USERCONDS)

            If sCondList.Length > 0% AndAlso sCondList.Contains(USERCONDS_SEP) Then
                Me.lisCondSystemUser.AddRange(sCondList.Split(New String() {USERCONDS_SEP}, StringSplitOptions.RemoveEmptyEntries))
            ElseIf Not String.IsNullOrEmpty(sCondList) Then
                Me.lisCondSystemUser.Add(sCondList)
            End If

            boRetVal = True

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' An empty argument is reported as success without writing, so this method never clears the
    ''' stored list. Otherwise it writes the current user's USERCONDS value and then calls
    ''' My.Settings.Save.
    ''' </summary>
    Protected Friend Function proSaveCondList(ByVal sElenco As String) As Boolean

        Dim boRetVal As Boolean
        Try


            If String.IsNullOrEmpty(sElenco) Then

                boRetVal = True

            Else

                clUtente.CurrentUser.Configurazione(USERCONDS) = sElenco

                My.Settings.Save()

                boRetVal = True

            End If

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' Joins lisCondGlobal with GetListString and passes it to the other overload; a missing or
    ''' empty list returns True without writing. Only the global list is saved here;
    ''' lisCondSystemUser is never written.
    ''' </summary>
    Protected Friend Function proSaveCondList() As Boolean

        Dim boRetVal As Boolean

        Try

            If Me.lisCondGlobal IsNot Nothing AndAlso Me.lisCondGlobal.Count > 0 Then

                boRetVal = Me.proSaveCondList(Me.GetListString(Me.lisCondGlobal))

            Else

                boRetVal = True

            End If

        Catch ex As Exception

            boRetVal = False

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return boRetVal

    End Function

    ''' <summary>
    ''' State for a missing estimate: any iIndex of 1 or less targets the initial controls and any
    ''' other value the final ones (0 gives initial, 3 gives final). The ISO editor stays visible so
    ''' a value can be entered, while the CALVIVAN control and the summary panel are hidden.
    ''' </summary>
    Private Sub priRefreshSR(ByVal iIndex As Integer)

        If (iIndex <= 1%) Then

            Me.uISOSR1.Visible = True
            Me.uSR1.Visible = False
            Me.panSR1.Visible = False

        Else

            Me.uISOSR2.Visible = True
            Me.uSR2.Visible = False
            Me.panSR2.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Shows the CALVIVAN editor for the chosen side, hides the ISO one, and fills the summary
    ''' label and icon from the parser's RDs and RIcon24.
    ''' </summary>
    Private Sub priRefreshSR(ByVal p As clCALVIVANStimaParser, ByVal iIndex As Integer)

        If (iIndex <= 1%) Then

            Me.uSR1.Visible = True
            Me.uISOSR1.Visible = False
            Me.labSR1.Text = p.RDs
            Me.picSR1.Image = p.RIcon24
            Me.panSR1.Visible = True

        Else

            Me.uSR2.Visible = True
            Me.uISOSR2.Visible = False
            Me.labSR2.Text = p.RDs
            Me.picSR2.Image = p.RIcon24
            Me.panSR2.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Shows the ISO editor for the chosen side, hides the CALVIVAN one, and fills the summary from
    ''' the parser's required-action text and its 24x24 image.
    ''' </summary>
    Private Sub priRefreshSR(ByVal pISO As clISOStimaParser, ByVal iIndex As Integer)

        If (iIndex <= 1%) Then

            Me.uISOSR1.Visible = True
            Me.uSR1.Visible = False
            Me.labSR1.Text = pISO.ActionRequiredDS
            Me.picSR1.Image = pISO.ActionRequiredImage(enIconSize.Size24x24)
            Me.panSR1.Visible = True

        Else

            Me.uISOSR2.Visible = True
            Me.uSR2.Visible = False
            Me.labSR2.Text = pISO.ActionRequiredDS
            Me.picSR2.Image = pISO.ActionRequiredImage(enIconSize.Size24x24)
            Me.panSR2.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Looks up the relation row by the pair (selected entry GUID, requirement GUID). Checking adds
    ''' a row only when none exists, and unchecking deletes only an existing one; OnSpecialEditing
    ''' runs only when a row was actually added or deleted, so repeated toggles flag nothing.
    ''' Guid.Empty does nothing and returns True; an exception is logged and returns False, which
    ''' makes the caller revert the checkbox.
    ''' </summary>
    Private Function priToggleRequisito(ByVal gGUIDRequisito As Guid, ByVal boCheck As Boolean) As Boolean

        Dim boRetVal As Boolean

        Try

            If gGUIDRequisito <> Guid.Empty Then

                Dim tblRelVRRequisito As cemfuDataSet.relVRRequisitoDataTable = DirectCast(Me.DataSourceReference, cemfuDataSet).relVRRequisito
                Dim drRelVRRequisito As cemfuDataSet.relVRRequisitoRow = tblRelVRRequisito.FindByGUIDP_VRGUID_Requisito(Me.SelectedVR.GUID, gGUIDRequisito)
                Dim boExists As Boolean = (drRelVRRequisito IsNot Nothing)

                If boCheck Then
                    'Aggiunge il Requisito se non esiste
                    If Not boExists Then
                        drRelVRRequisito = tblRelVRRequisito.NewrelVRRequisitoRow
                        drRelVRRequisito.GUIDP_VR = Me.SelectedVR.GUID
                        drRelVRRequisito.GUID_Requisito = gGUIDRequisito
                        tblRelVRRequisito.AddrelVRRequisitoRow(drRelVRRequisito)
                        'Evidenzia il Change dei Requisiti (Solo se c'è un'aggiunta)
                        Me.OnSpecialEditing(enASFieldTypes.Requisiti)
                    End If
                Else
                    'Elimina il Requisito se esiste
                    If boExists Then
                        ' DataRow.Delete removes a row that was only added and not yet accepted,
                        ' and otherwise marks it Deleted; the refresh loops skip rows in that
                        ' state.
                        drRelVRRequisito.Delete()
                        'Evidenzia il Change dei Requisiti (Solo se c'è un'eliminazione)
                        Me.OnSpecialEditing(enASFieldTypes.Requisiti)
                    End If
                End If

            End If

            boRetVal = True

        Catch ex As Exception

            'Accoda l'errore nella lista degli Errori (Se Visibile)
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        End Try

        Return boRetVal

    End Function

#End Region

#Region " Control's Events definition (Grids/Fields/Progress) "

    ''' <summary>
    ''' Index 0, 1 and 2 set the three fixed flags of the selected entry from the new check state.
    ''' Any later item is a free-text condition added to or removed from lisCondVR, whose joined
    ''' text is written to Condizioni. Example: with lisCondVR holding "A", checking "X" gives
    ''' "A","X" and Condizioni is rebuilt from both. OnSpecialEditing is raised on every check while
    ''' an entry is selected, including on the fixed flags.
    ''' </summary>
    Private Sub lisConds_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)

        'Gestione delle Condizioni CES
        If Me.SelectedVR IsNot Nothing Then

            Select Case e.Index
                Case 0%
                    'Condizioni: Attiva riduzione SR
                    Me.SelectedVR.flCondOp01 = (e.NewValue = CheckState.Checked)
                Case 1%
                    'Condizioni: Config Alternativa
                    Me.SelectedVR.flCondOp02 = (e.NewValue = CheckState.Checked)
                Case 2%
                    'Condizioni: Analisi Tipologie Dismesse
                    Me.SelectedVR.flCondOp03 = (e.NewValue = CheckState.Checked)
                Case Else
                    ' The item text is the condition key, so two items with the same text share
                    ' one entry in lisCondVR.
                    Dim tCDS As String = CStr(lisConds.Items(e.Index))
                    If Not String.IsNullOrEmpty(tCDS) Then
                        If e.NewValue = CheckState.Checked Then
                            'Condizione SPECIAL: aggiunge la condizione alle condizioni VR
                            If Not lisCondVR.Contains(tCDS) Then
                                'Condizione non presente: la aggiunge
                                lisCondVR.Add(tCDS)
                            End If
                        Else
                            'Condizione SPECIAL: rimuove la condizione dalle condizioni VR
                            If lisCondVR.Contains(tCDS) Then
                                'Condizione presente: la rimuove
                                lisCondVR.Remove(tCDS)
                            End If
                        End If
                        'Aggiorna il nuovo testo delle condizioni
                        If lisCondVR.Count > 0 Then
                            Me.SelectedVR.Condizioni = Me.GetListString(Me.lisCondVR)
                        Else
                            ' Removing the last condition stores null instead of an empty string.
                            Me.SelectedVR.SetCondizioniNull()
                        End If
                    End If
            End Select

            'Evidenzia il Cambiamento (se la il checkstate è diverso), fornendo il Tipo di Campo interessato
            Me.OnSpecialEditing(enASFieldTypes.CondizioneOperativa)

        End If

    End Sub

#Region " Boxes "

    ''' <summary>
    ''' Shared by both CALVIVAN controls; the sender decides whether the initial or final estimate is
    ''' written. A cleared control stores null and shows the ISO editor again.
    ''' </summary>
    Private Sub uSR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.SelectedVR IsNot Nothing Then

            If sender Is Me.uSR1 Then

                If Not (uSR1.IsNull) Then
                    ' The control's database value goes to the row, and the control's own parser
                    ' refreshes the summary label and icon.
                    Me.SelectedVR.StimaRischioIniziale = uSR1.ValoreDB
                    Me.priRefreshSR(uSR1.GetParser, 1)
                Else
                    Me.SelectedVR.SetStimaRischioInizialeNull()
                    Me.priRefreshSR(1)
                End If

                ' Raised for both setting and clearing, so a cleared estimate also counts as an
                ' edit.
                Me.OnSpecialEditing(enASFieldTypes.StimaRischio1)

            ElseIf sender Is Me.uSR2 Then

                If Not (uSR2.IsNull) Then
                    Me.SelectedVR.StimaRischioFinale = uSR2.ValoreDB
                    Me.priRefreshSR(uSR2.GetParser, 2)
                Else
                    Me.SelectedVR.SetStimaRischioFinaleNull()
                    Me.priRefreshSR(2)
                End If

                Me.OnSpecialEditing(enASFieldTypes.StimaRischio2)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Mirror of uSR_ValueChanged for the ISO editors: the Source text is stored in the initial or
    ''' final estimate field chosen by sender, a cleared editor stores null, and the matching edit
    ''' type is flagged. After clearing, priRefreshSR keeps the ISO editor visible so a new value
    ''' can be entered.
    ''' </summary>
    Private Sub uISOSR_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.SelectedVR IsNot Nothing Then

            If sender Is Me.uISOSR1 Then

                If Not (uISOSR1.IsNull) Then
                    Me.SelectedVR.StimaRischioIniziale = uISOSR1.Source
                    Me.priRefreshSR(uISOSR1.GetParser, 1)
                Else
                    Me.SelectedVR.SetStimaRischioInizialeNull()
                    Me.priRefreshSR(1)
                End If

                Me.OnSpecialEditing(enASFieldTypes.StimaRischio1)

            ElseIf sender Is Me.uISOSR2 Then

                If Not (uISOSR2.IsNull) Then
                    Me.SelectedVR.StimaRischioFinale = uISOSR2.Source
                    Me.priRefreshSR(uISOSR2.GetParser, 2)
                Else
                    Me.SelectedVR.SetStimaRischioFinaleNull()
                    Me.priRefreshSR(2)
                End If

                Me.OnSpecialEditing(enASFieldTypes.StimaRischio2)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Picks the notes column from the sender, where uISOSR1 means initial and any other sender
    ''' means final. It opens the editor modally with the current RTF text and writes back only on
    ''' OK with changed text. An empty result is stored as DBNull, and the edit is flagged for the
    ''' matching estimate.
    ''' </summary>
    Private Sub uISOSR_ShowEditor(ByVal sender As Object, ByVal e As System.EventArgs)

        If Me.SelectedVR IsNot Nothing Then

            'Definisce una variabili che definisca il valore estratto dalla Tabella e che quindi non e' suscettibile a modifiche
            Dim tNORISOSRField As String = If(sender Is Me.uISOSR1, "NoteStimaRischioIniziale", "NoteStimaRischioFinale")
            Dim tNOISOSRField As String = If(Me.SelectedVR.IsNull(tNORISOSRField), String.Empty, Me.SelectedVR.Item(tNORISOSRField).ToString)

            ' The original text is kept so that pressing OK without changes leaves the row
            ' untouched and flags nothing.
            Dim old As String = tNOISOSRField

            'Va in edit della nota
            Using frmEditNote As New frmEditor
            frmEditNote.Rtf = tNOISOSRField
            If (frmEditNote.ShowDialog() = DialogResult.OK) Then

                tNOISOSRField = frmEditNote.Rtf

                If Not (tNOISOSRField = old) Then
                    If (String.IsNullOrEmpty(tNOISOSRField)) Then
                        ' DBNull rather than an empty string, so IsNull is true the next time the
                        ' editor opens.
                        Me.SelectedVR.Item(tNORISOSRField) = Convert.DBNull
                    Else
                        Me.SelectedVR.Item(tNORISOSRField) = tNOISOSRField
                    End If

                    If (sender Is Me.uISOSR1) Then
                        'R1 changed
                        Me.OnSpecialEditing(enASFieldTypes.StimaRischio1)
                    Else
                        'R2 changed
                        Me.OnSpecialEditing(enASFieldTypes.StimaRischio2)
                    End If
                End If
            End If
            End Using

        End If

    End Sub

#End Region

#End Region

#Region " Control's Events definition (Requisiti) "

    ''' <summary>
    ''' Runs before a requirement's check state is applied, and is detached during
    ''' proRefreshDataVRRequisiti. Indeterminate is turned into Unchecked so only two states reach
    ''' the data; if priToggleRequisito fails, the proposed value is flipped back so the box still
    ''' matches the relation table.
    ''' </summary>
    Private Sub grdRequisiti_CheckStatePutting(ByVal sender As Object, ByVal e As DataListViewCheckStateCancelEventArgs)

        If e.CheckValue = CheckState.Indeterminate Then
            e.CheckValue = CheckState.Unchecked
        End If

        If e.RowObject IsNot Nothing AndAlso TypeOf (e.RowObject) Is DataRowView Then

            Dim drv As DataRowView = DirectCast(e.RowObject, DataRowView)

            Select Case e.CheckValue

                Case CheckState.Unchecked
                    ' The requirement GUID is read from the GUID column of the bound row; the
                    ' relation row is keyed on it.
                    Dim gGUIDRequisito As Guid = CType(drv("GUID"), Guid)
                    If Not Me.priToggleRequisito(gGUIDRequisito, False) Then
                        'Rimette il CheckState_Putting nella posizione Checked
                        e.CheckValue = CheckState.Checked
                    End If
                Case CheckState.Checked
                    Dim gGUIDRequisito As Guid = CType(drv("GUID"), Guid)
                    If Not Me.priToggleRequisito(gGUIDRequisito, True) Then
                        'Rimette il CheckState_Putting nella posizione Unchecked
                        e.CheckValue = CheckState.Unchecked
                    End If

            End Select
        End If

    End Sub

#End Region

#Region " Control's Events definition (Selections) "

    ''' <summary>
    ''' Dropping onto the collected grid is accepted only from the selection grid and only when
    ''' models are carried, shown as Move; ModelDropped then unselects those rows.
    ''' </summary>
    Private Sub grdPericoliRaccolte_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdPericoliRaccolte.ModelCanDrop

        If e.SourceListView Is Me.grdPericoliSelezione AndAlso e.SourceModels IsNot Nothing AndAlso e.SourceModels.Count > 0 Then
            'Scegli l'Effetto di Move
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' A drop coming from the selection grid unselects the rows; on success the P1 pane is
    ''' reloaded, otherwise the queued event status is shown.
    ''' </summary>
    Private Sub grdPericoliRaccolte_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdPericoliRaccolte.ModelDropped

        If Me.OnSelectAndUnSelectPericoli(e.SourceModels, False) Then
            'Refresh del Pane della Struttura selezionata
            Me.OnRefreshPaneNode(Me.P1.PaneNode)
        Else
            'Mostra lo Status nella barra degli Errori (Se Visibile)
            BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the collected grid selects its highlighted rows through the master window's
    ''' select command.
    ''' </summary>
    Private Sub grdPericoliRaccolte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPericoliRaccolte.DoubleClick

        'Elabora gli oggetti selezionati e seleziona le strutture rispettive
        If Me.OnSelectAndUnSelectPericoli(Me.grdPericoliRaccolte.SelectedObjects, True) Then
            'Refresh del Pane della Struttura selezionata
            Me.OnRefreshPaneNode(Me.P1.PaneNode)
        Else
            'Mostra lo Status nella barra degli Errori (Se Visibile)
            BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Space and Return both act like a double-click; Handled is set before processing so the key
    ''' is not passed on.
    ''' </summary>
    Private Sub grdPericoliRaccolte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdPericoliRaccolte.KeyUp

        'Gestisce l'Event quando l'utente preme il tasto Spazio per togliere il Focus da E11
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Return Then
            e.Handled = True
            'Elabora gli oggetti selezionati e seleziona le strutture rispettive
            If Me.OnSelectAndUnSelectPericoli(Me.grdPericoliRaccolte.SelectedObjects, True) Then
                'Refresh del Pane della Struttura selezionata
                Me.OnRefreshPaneNode(Me.P1.PaneNode)
            Else
                'Mostra lo Status nella barra degli Errori (Se Visibile)
                BaseApp.Current.EventMan.Display()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Also wired to SelectionChanged. The move label is enabled only when an entry is selected,
    ''' the grid has focus and it has at least one selected row.
    ''' </summary>
    Private Sub grdPericoliRaccolte_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPericoliRaccolte.GotFocus, grdPericoliRaccolte.SelectionChanged

        'Gestisce l'assegnazione del focus dalla griglia Pericoli quando ho oggetti selezionati
        '(Gestisce l'abilitazione della Label di Move)
        Dim boEnable As Boolean = (Me.SelectedVR IsNot Nothing AndAlso Me.grdPericoliRaccolte.Focused AndAlso _
             Me.grdPericoliRaccolte.SelectedObjects IsNot Nothing AndAlso Me.grdPericoliRaccolte.SelectedObjects.Count > 0%)

        Me.labSelectPericolo.Enabled = boEnable

    End Sub

    ''' <summary>
    ''' On leaving the grid the label stays enabled only if focus went to the label itself, so
    ''' clicking it can still act on the selection.
    ''' </summary>
    Private Sub grdPericoliRaccolte_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPericoliRaccolte.LostFocus

        'Gestisce la perdita del focus dalla griglia Pericoli quando ho oggetti selezionati
        '(Gestisce l'abilitazione della Label di Move)
        Me.labSelectPericolo.Enabled = Me.labSelectPericolo.Focused

    End Sub

    ''' <summary>
    ''' Reverse of the collected grid's rule: only drops from the collected grid are accepted, shown
    ''' as Link, and ModelDropped selects those rows.
    ''' </summary>
    Private Sub grdPericoliSelezione_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdPericoliSelezione.ModelCanDrop

        If e.SourceListView Is Me.grdPericoliRaccolte AndAlso e.SourceModels IsNot Nothing AndAlso e.SourceModels.Count > 0 Then
            'Scegli l'Effetto di Link
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Rows dropped here are passed to the select command (True), the opposite of a drop onto the
    ''' collected grid.
    ''' </summary>
    Private Sub grdPericoliSelezione_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdPericoliSelezione.ModelDropped

        If Me.OnSelectAndUnSelectPericoli(e.SourceModels, True) Then
            'Refresh del Pane della Struttura selezionata
            Me.OnRefreshPaneNode(Me.P1.PaneNode)
        Else
            'Mostra lo Status nella barra degli Errori (Se Visibile)
            BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking the selection grid unselects its highlighted rows and reloads the P1 pane on
    ''' success.
    ''' </summary>
    Private Sub grdPericoliSelezione_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdPericoliSelezione.DoubleClick

        'Elabora gli oggetti selezionati e deseleziona le strutture rispettive
        If Me.OnSelectAndUnSelectPericoli(Me.grdPericoliSelezione.SelectedObjects, False) Then
            'Refresh del Pane della Struttura selezionata
            Me.OnRefreshPaneNode(Me.P1.PaneNode)
        Else
            'Mostra lo Status nella barra degli Errori (Se Visibile)
            BaseApp.Current.EventMan.Display()
        End If

    End Sub

#End Region

End Class

#End Region
