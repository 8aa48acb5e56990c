' Handles edit-menu commands and command events for a document form whose data lives in the typed
' cemfuDataSet exposed as ConsumerDataSource. Paste copies docFTVRSchedaAR cards from the
' clipboard into that dataset under fresh GUIDs. Each card brings its docFTVRSchedaARCampo fields
' and their link rows. SelectAll, ShowProperties and the lazily opened field tool window work on
' the tvStruttura tree and the grdAR grid. The command_ handlers take a data row or editor as
' sender, hand the actual change to pri* helpers, turn their Boolean result into e.Cancel and
' refresh the grid schema for that field only on success. Grid rows are mapped back to data rows
' through the GUID held in cell 0.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Configuration
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Trees

Partial Public Class frmDocVRVR2
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)
    Implements IWinManagerReferenceWindow

#Region "Constants"
#End Region

#Region "Private Variables"

#End Region


#Region "Menu event handlers"
    ''' <summary>
    ''' Each clipboard card is attached to SelectedCard and imported as an Added row, together with
    ''' its fields and their link rows, all rekeyed to new parent GUIDs. An exception part way
    ''' through is only logged, so rows imported before it stay in the destination dataset.
    ''' </summary>
    Public Overloads Sub Paste() Implements ISupportsEditExtended.Paste
        Try
            If CanPaste Then
                ' Assume we can get something from the clipboard, otherwise it's ok to crash.
                Dim clone As cemfuDataSet = DirectCast(Clipboard.GetData(CLIPFORMAT), cemfuDataSet)
                ' Cerca lo schema del documento nel clipboard
                Dim cSource As cemfuDataSet = clone
                Dim cDest As cemfuDataSet = ConsumerDataSource
                Dim gNewGUIDP As Guid
                Dim gNewGUID As Guid
                For Each rowVRScheda As cemfuDataSet.docFTVRSchedaARRow In cSource.docFTVRSchedaAR
                    ' The card's new GUID is created before its fields are processed, so each
                    ' field can point GUIDP_AR at it.
                    gNewGUIDP = Guid.NewGuid
                    ' Fields are found by the card's original GUID, which is why rowVRScheda.GUID
                    ' is only replaced after this loop.
                    For Each rowSCN As cemfuDataSet.docFTVRSchedaARCampoRow In CType(cSource.docFTVRSchedaARCampo.Select(String.Format(" GUIDP_AR = '{0}' ", rowVRScheda.GUID.ToString)), cemfuDataSet.docFTVRSchedaARCampoRow())
                        ' Each field gets its own new GUID, which is written into its link rows
                        ' before the field itself is rekeyed.
                        gNewGUID = Guid.NewGuid
                        Dim rows() As cemfuDataSet.relRTFAllegatoRow
                        ' Child rows are read through the relation while rowSCN still carries its
                        ' old GUID; the field's own GUID changes only at the end of this loop
                        ' body.
                        For Each relRTFAllegatoRow As cemfuDataSet.relARCampoCartelloRow In rowSCN.GetrelARCampoCartelloRows
                            Dim norCartelloRow As cemfuDataSet.norCartelloRow = relRTFAllegatoRow.norCartelloRow
                            Dim gGUID As Guid = relRTFAllegatoRow.GUID_norCartello
                            If norCartelloRow IsNot Nothing Then
                                ' If the destination already holds a cartello with this GUID, the
                                ' link keeps that GUID and reuses it; otherwise the cartello is
                                ' copied under a new GUID. With no parent cartello row, the link
                                ' keeps its original GUID_norCartello.
                                If cDest.norCartello.FindByGUID(gGUID) Is Nothing Then
                                    Dim fraBLOBRow As cemfuDataSet.fraBLOBRow = norCartelloRow.fraBLOBRow
                                    ' The BLOB is copied only when missing. AcceptChanges before
                                    ' ImportRow makes it arrive as Unchanged with its original
                                    ' GUID, unlike the other copied rows.
                                    If fraBLOBRow IsNot Nothing AndAlso cDest.fraBLOB.FindByGUID(fraBLOBRow.GUID) Is Nothing Then
                                        fraBLOBRow.AcceptChanges()
                                        cDest.fraBLOB.ImportRow(fraBLOBRow)
                                    End If

                                    gGUID = Guid.NewGuid
                                    norCartelloRow.GUID = gGUID
                                    norCartelloRow.Stato = "SHA"
                                    ' SetAdded requires an Unchanged row, hence AcceptChanges
                                    ' first. ImportRow keeps the RowState, so the copy arrives in
                                    ' the destination as Added.
                                    norCartelloRow.AcceptChanges()
                                    norCartelloRow.SetAdded()
                                    cDest.norCartello.ImportRow(norCartelloRow)
                                End If
                            End If
                            ' The link now points at either the reused or the newly created
                            ' cartello, and at the field's new GUID.
                            relRTFAllegatoRow.GUID_norCartello = gGUID
                            relRTFAllegatoRow.GUIDP_ARCampo = gNewGUID
                            relRTFAllegatoRow.AcceptChanges()
                            relRTFAllegatoRow.SetAdded()
                            cDest.relARCampoCartello.ImportRow(relRTFAllegatoRow)
                        Next
                        ' Norma links only need the new parent field GUID; the referenced norma
                        ' row is neither checked nor copied.
                        For Each relARCampoNormaRow As cemfuDataSet.relARCampoNormaRow In rowSCN.GetrelARCampoNormaRows
                            relARCampoNormaRow.GUIDP_ARCampo = gNewGUID
                            relARCampoNormaRow.AcceptChanges()
                            relARCampoNormaRow.SetAdded()
                            cDest.relARCampoNorma.ImportRow(relARCampoNormaRow)
                        Next
                        For Each relARCampoPericoloRow As cemfuDataSet.relARCampoPericoloRow In rowSCN.GetrelARCampoPericoloRows
                            ' Pericoli follow the same reuse-or-copy rule as cartelli, without a
                            ' BLOB.
                            Dim norPericoloRow As cemfuDataSet.norPericoloRow = relARCampoPericoloRow.norPericoloRow
                            Dim gGUID As Guid = relARCampoPericoloRow.GUID_norPericolo
                            If norPericoloRow IsNot Nothing Then
                                If cDest.norPericolo.FindByGUID(gGUID) Is Nothing Then
                                    gGUID = Guid.NewGuid
                                    norPericoloRow.GUID = gGUID
                                    norPericoloRow.Stato = "SHA"
                                    norPericoloRow.AcceptChanges()
                                    norPericoloRow.SetAdded()
                                    cDest.norPericolo.ImportRow(norPericoloRow)
                                End If
                            End If
                            relARCampoPericoloRow.GUID_norPericolo = gGUID
                            relARCampoPericoloRow.GUIDP_ARCampo = gNewGUID
                            relARCampoPericoloRow.AcceptChanges()
                            relARCampoPericoloRow.SetAdded()
                            cDest.relARCampoPericolo.ImportRow(relARCampoPericoloRow)
                        Next
                        ' Requisito links are handled like norma links: only the parent field GUID
                        ' changes.
                        For Each relARCampoRequisitoRow As cemfuDataSet.relARCampoRequisitoRow In rowSCN.GetrelARCampoRequisitoRows
                            relARCampoRequisitoRow.GUIDP_ARCampo = gNewGUID
                            relARCampoRequisitoRow.AcceptChanges()
                            relARCampoRequisitoRow.SetAdded()
                            cDest.relARCampoRequisito.ImportRow(relARCampoRequisitoRow)
                        Next
                        ' Attachments are matched on GUIDP_RTFField against the field's old GUID.
                        ' clone is the same object as cSource.
                        rows = clone.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", rowSCN.GUID.ToString))
                        If rows IsNot Nothing AndAlso rows.Length > 0 Then
                            For Each relRTFAllegato As cemfuDataSet.relRTFAllegatoRow In rows
                                relRTFAllegato.GUIDP_RTFField = gNewGUID
                                relRTFAllegato.AcceptChanges()
                                relRTFAllegato.SetAdded()
                                cDest.relRTFAllegato.ImportRow(relRTFAllegato)
                            Next
                        End If
                        ' The field is rekeyed only after all its children have been found through
                        ' its old GUID and imported.
                        rowSCN.GUID = gNewGUID
                        rowSCN.GUIDP_AR = gNewGUIDP
                        rowSCN.AcceptChanges()
                        rowSCN.SetAdded()
                        cDest.docFTVRSchedaARCampo.ImportRow(rowSCN)
                    Next

                    ' The pasted card is attached to the card selected in this form. If
                    ' SelectedCard is Nothing, the exception is logged and the paste stops at this
                    ' card.
                    rowVRScheda.GUID = gNewGUIDP
                    rowVRScheda.GUIDP_VRScheda = SelectedCard.GUID
                    ' CI is computed separately for each pasted card from cCount.GetAR for the
                    ' selected card.
                    rowVRScheda.CI = cCount.GetAR(Nothing, SelectedCard)
                    rowVRScheda.AcceptChanges()
                    rowVRScheda.SetAdded()
                    cDest.docFTVRSchedaAR.ImportRow(rowVRScheda)
                Next

                ' Runs once, after every card has been imported.
                priViewPericolo(SelectedPericolo)

            End If
        Catch ex As Exception
            ' A failed DirectCast of the clipboard data ends here too: it is logged and not
            ' rethrown.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Has no body, so invoking Undo changes nothing.
    ''' </summary>
    Public Overloads Sub Undo() Implements ISupportsEditExtended.Undo

    End Sub
    ''' <summary>
    ''' Has no body, so invoking Redo changes nothing.
    ''' </summary>
    Public Overloads Sub Redo() Implements ISupportsEditExtended.Redo

    End Sub
    ''' <summary>
    ''' Adds the GUID of every norPericolo row to lisNodeSelection, creating the list if needed and
    ''' skipping GUIDs already present. For example, a list {A} and rows A, B, C leave {A, B, C} and
    ''' SchedeSelezionate = 3.
    ''' </summary>
    Public Overloads Sub SelectAll() Implements ISupportsEditExtended.SelectAll
        Try
            Dim cInfoTemp As cemfuDataSet.norPericoloRow()
            If CanSelectAll Then
                ' An empty filter selects all rows. Sorting by NodoSX fixes the order in which
                ' GUIDs are appended.
                cInfoTemp = CType(CType(ConsumerDataSource, cemfuDataSet).norPericolo.Select(String.Empty, " NodoSX "), cemfuDataSet.norPericoloRow())
                If cInfoTemp IsNot Nothing AndAlso cInfoTemp.Length > 0 Then
                    For Each docRow As cemfuDataSet.norPericoloRow In cInfoTemp
                        If lisNodeSelection Is Nothing Then
                            lisNodeSelection = New List(Of Guid) From {docRow.GUID}
                        Else
                            ' The empty branch is how duplicates are skipped.
                            If lisNodeSelection.Contains(docRow.GUID) Then
                            Else
                                lisNodeSelection.Add(docRow.GUID)
                            End If
                        End If
                    Next
                    If lisNodeSelection IsNot Nothing AndAlso lisNodeSelection.Count > 0 Then
                        SchedeSelezionate = lisNodeSelection.Count
                        ' Refresh forces the tree control to repaint with the new selection count
                        ' in place.
                        tvStruttura.tvStruttura.Refresh()
                    Else
                        SchedeSelezionate = 0
                    End If
                End If
            End If
        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Grid field properties are shown only when the tree has no focus or no selected node.
    ''' </summary>
    Public Overloads Sub ShowProperties() Implements ISupportsEditExtended.ShowProperties
        If Me.CanShowProperties Then

            If (tvStruttura.Focused = False OrElse tvStruttura.SelectedNode Is Nothing) Then
                ' Integer.MinValue marks "no current row", so the cell lookup below is skipped.
                Dim i As Integer = If(grdAR.CurrentRow Is Nothing, Integer.MinValue, grdAR.CurrentRow.Index)
                Dim r As DataGridViewGeneralCell
                Dim gARCampo As Guid = Guid.Empty
                Dim rowIndex As Integer = 0
                If i >= 0 Then
                    r = grdAR.Rows(i).Cells(0)
                    gARCampo = r.GUID
                End If
                ' With no current row, the tool window is asked to show Guid.Empty.
                ShowToolWindowARCampo(gARCampo)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The state is wrapped in EventArgs(Of enEditMenuState). The event is raised only when a
    ''' handler is registered under this key in the component's Events list.
    ''' </summary>
    Protected Overridable Sub OnGettingISupportsEditState(sender As ISupportsEdit, state As enEditMenuState) Implements ISupportsEditExtended.OnGettingISupportsEditState
        If MyBase.Events("GettingISupportsEditState") IsNot Nothing Then
            RaiseEvent GettingISupportsEditState(sender, New EventArgs(Of enEditMenuState)(state))
        End If
    End Sub

#End Region


#Region "FRM AR"
    ''' <summary>
    ''' The ?. skips the call when the property getter could not open the tool window.
    ''' </summary>
    Public Sub ShowToolWindowARCampo(gGUIDARCampo As Guid)
        ToolWindowARCampo?.ShowItem(gGUIDARCampo)
    End Sub
    ''' <summary>
    ''' The window is opened on first read through WinManager.OpenToolLegacy and cached in
    ''' frmToolWindowARCampo. If opening fails, the field stays Nothing, so the next read tries
    ''' again.
    ''' </summary>
    Protected Overridable Property ToolWindowARCampo As IWinManagerToolWindow
        Get
            If frmToolWindowARCampo Is Nothing Then
                Dim e As OpenToolFormEventArgs = New OpenToolFormEventArgs(Me)
                ' Placement mirrors this form. A floating form gets the tool docked left, aligned
                ' right, at a quarter proportion; a docked form gets a floating tool.
                If Me.DockState = DockingSuite.Docking.DockState.Float Then
                    e.OptionalDockState = DockingSuite.Docking.DockState.DockLeft
                    e.OptionalAlignmentProportion = 0.25
                    e.OptionalAlignment = DockingSuite.Docking.DockAlignment.Right
                Else
                    e.OptionalDockState = DockingSuite.Docking.DockState.Float
                End If
                ' The tool window receives this form's factory, dataset, localization and both VR
                ' selections, keyed by name.
                e.Parameters("Factory") = Factory
                e.Parameters("DataSource") = ConsumerDataSource
                e.Parameters("LocalizzazioneDocumento") = LocalizzazioneDocumento
                e.Parameters("SelectedVR1") = SelectedVR1
                e.Parameters("SelectedVR2") = SelectedVR2

                If WinManager.Current.OpenToolLegacy(e) Then
                    frmToolWindowARCampo = e.ToolWindow

                End If
            End If
            Return frmToolWindowARCampo
        End Get
        Set(value As IWinManagerToolWindow)
            ' Assigning closes any existing window with Close(True) before storing the new value,
            ' so assigning Nothing just closes it.
            If frmToolWindowARCampo IsNot Nothing Then
                frmToolWindowARCampo.Close(True)
                frmToolWindowARCampo = Nothing
            End If
            frmToolWindowARCampo = value

        End Set
    End Property

#End Region

#Region "FRM AR"
    ''' <summary>
    ''' Forwards the integer from the event straight to the tree's Navigate.
    ''' </summary>
    Private Sub command_Navigate(sender As Object, e As EventArgs(Of Integer))
        tvStruttura.Navigate(e.Value)
    End Sub
    ''' <summary>
    ''' The GUID comes from the GUID column of a DataRow. Any other value, or a row without that
    ''' column, gives Guid.Empty, which clears SelectedPericolo.
    ''' </summary>
    Private Sub command_SelectObject(ByVal sender As Object, ByVal e As EventArgs(Of Object))
        Dim gGUIDARCampo As Guid = Guid.Empty

        If e.Value IsNot Nothing AndAlso TypeOf e.Value Is DataRow Then
            Dim row As DataRow = e.Value
            If row.Table.Columns.Contains("GUID") Then
                gGUIDARCampo = row("GUID")
            End If
        End If
        If gGUIDARCampo = Guid.Empty Then
            SelectedPericolo = Nothing
        Else
            ' The GUID is stored under the GuidApp key before ActivateWithParameters reads
            ' Parameters.
            Parameters.Parameters(enDefaultParameters.GuidApp.ToString) = gGUIDARCampo
            ' When activation with parameters returns False, the form is brought forward by hand:
            ' first its float window if it floats, then the form itself.
            If Me.ActivateWithParameters(Parameters) = False Then
                If Me.DockState = DockingSuite.Docking.DockState.Float AndAlso Me.FloatPane IsNot Nothing AndAlso Me.FloatPane.FloatWindow IsNot Nothing Then
                    Me.FloatPane.FloatWindow.Activate()
                End If
                Me.Activate()
            End If
        End If
    End Sub

#End Region

#Region "Event handlers"
    ''' <summary>
    ''' The sender must be a field row, otherwise e.Cancel is left untouched. Passing True selects
    ''' the cartello; the unselect handler passes False to the same helper.
    ''' </summary>
    Private Sub command_SelectMasterCartello(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.norCartelloRow))
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectCartello(rowAR, e.Value, True)
            If Not e.Cancel Then
                ' The schema is refreshed only when the helper reported success, because e.Cancel
                ' is its negated result.
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors command_SelectMasterCartello, but passes False so the helper removes the cartello.
    ''' </summary>
    Private Sub command_UnSelectShadowCartello(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.norCartelloRow))
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectCartello(rowAR, e.Value, False)
            If Not e.Cancel Then
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The requisito counterpart of the cartello handlers: True selects, with the same cancel and
    ''' refresh rule.
    ''' </summary>
    Private Sub command_SelectRequisito(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.RequisitoRow))
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectRequisito(rowAR, e.Value, True)
            If Not e.Cancel Then
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passes False to priSelectAndUnSelectRequisito to remove the requisito from the field.
    ''' </summary>
    Private Sub command_UnSelectRequisito(ByVal sender As Object, ByVal e As CancelEventArgs(Of cemfuDataSet.RequisitoRow))
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priSelectAndUnSelectRequisito(rowAR, e.Value, False)
            If Not e.Cancel Then
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' e.Cancel is set to False first, so this handler never vetoes the change.
    ''' </summary>
    Private Sub command_ChangeValue(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
        e.Cancel = False
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            Dim schemaItem As grdCampiRtfDataGridView.clCampo = grdAR.Schema(rowAR.GUID)
            Dim oldValue As String
            ' A null Valore is compared as empty. VB string comparison treats Nothing as equal to
            ' "", so an old null and a new Nothing or "" count as no change and nothing is
            ' written.
            If rowAR.IsValoreNull Then
                oldValue = String.Empty
            Else
                oldValue = rowAR.Valore
            End If
            If oldValue <> e.Value Then
                ' An empty new value is stored as DBNull and cleared in the grid schema item. When
                ' the field has no schema entry, schemaItem is Nothing and only the data row
                ' changes.
                If String.IsNullOrEmpty(e.Value) Then
                    rowAR.SetValoreNull()
                    If schemaItem IsNot Nothing Then
                        schemaItem.Valore = Nothing
                    End If
                Else
                    rowAR.Valore = e.Value
                    If schemaItem IsNot Nothing Then
                        schemaItem.Valore = e.Value
                    End If

                End If
                ' The schema is refreshed only after an actual change.
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If


    End Sub

    ''' <summary>
    ''' e.Cancel is reset to False, so a sender that is not a field row is not cancelled. Otherwise
    ''' the result of priAddPicture decides.
    ''' </summary>
    Private Sub command_AddPicture(ByVal sender As Object, ByVal e As CancelEventArgs(Of Image))
        e.Cancel = False
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.docFTVRSchedaARCampoRow Then
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = sender
            e.Cancel = Not priAddPicture(rowAR, e.Value)
            If Not e.Cancel Then
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The parent field is found through the attachment's GUIDP_RTFField, the same key Paste
    ''' rewrites for attachments.
    ''' </summary>
    Private Sub command_EditPictureText(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
        e.Cancel = False
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.relRTFAllegatoRow Then
            Dim rowAllegato As cemfuDataSet.relRTFAllegatoRow = sender
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(rowAllegato.GUIDP_RTFField)
            e.Cancel = Not priEditPictureText(rowAR, rowAllegato, e.Value)
            If Not e.Cancel Then
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike its neighbours, this handler does not reset e.Cancel, so a sender that is not an
    ''' attachment keeps the caller's value.
    ''' </summary>
    Private Sub command_DeletePicture(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is cemfuDataSet.relRTFAllegatoRow Then
            Dim rowAllegato As cemfuDataSet.relRTFAllegatoRow = sender
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(rowAllegato.GUIDP_RTFField)
            e.Cancel = Not priDeletePicture(rowAR, rowAllegato)
            If Not e.Cancel Then
                grdAR.RefreshSchema(rowAR.GUID)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The row comes from the editor's EditingControlRowIndex when the sender is an rtfEditor,
    ''' otherwise from the grid's current row.
    ''' </summary>
    Private Sub command_InsertPictureInSelection(ByVal sender As Object, ByVal e As CancelEventArgs(Of Image))
        Dim rtfEditor As rtfEditor = Nothing
        Dim rowIndex As Integer = Integer.MinValue
        Dim r As DataGridViewGeneralCell
        If sender IsNot Nothing AndAlso TypeOf sender Is rtfEditor Then
            rtfEditor = sender
            rowIndex = rtfEditor.EditingControlRowIndex
        Else
            ' sender = Nothing
            rowIndex = If(grdAR.CurrentRow Is Nothing, Integer.MinValue, grdAR.CurrentRow.Index)
        End If
        If rowIndex >= 0 Then
            r = grdAR.Rows(rowIndex).Cells(0)
            Dim rowAR As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(r.GUID)
            ' The registered AddPicture command is looked up and invoked with the field row as
            ' sender and this same e, so its e.Cancel decides whether Display is called.
            Dim handler As EventHandler(Of EventArgs) = CommandDelegate("AddPicture")
            If handler IsNot Nothing Then
                handler(rowAR, e)
                If e.Cancel Then Framework.App.BaseApp.Current.EventMan.Display() 'activates the mainform if we need to display a messagebox that might be behind the form or dockedwindows.(in case of slow response)
                ' If rtfCampo is nothing, we are in text edit mode from the grdAR ObjectListView and we can reuse the same rtfCampo, otherwise we need to cancel
                If rtfEditor IsNot Nothing Then
                    ' After an insert started from the editor, Cancel is forced to True whatever
                    ' the handler returned.
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only an rtfEditor sender supplies a row. Any other sender, or a row without a Titolo, leaves
    ''' the "*" sub-key in the filter.
    ''' </summary>
    Private Sub command_InsertModelInSelection(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
        Try
            Dim rowIndex As Integer = Integer.MinValue
            Dim frmTool As frmToolModelli
            Dim TitleTemplate As String = "CEM476.docFTVRSchedaARCampo.{0}.Mod"
            Dim TitleSubTemplate As String = "*"
            If sender IsNot Nothing AndAlso TypeOf sender Is rtfEditor Then
                rowIndex = DirectCast(sender, rtfEditor).EditingControlRowIndex
            End If
            If rowIndex >= 0 Then
                Dim r As DataGridViewGeneralCell = grdAR.Rows(rowIndex).Cells(0)
                Dim fRow As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(r.GUID)
                If fRow IsNot Nothing AndAlso Not fRow.IsTitoloNull Then
                    ' The title is normalised by removing spaces, upper-casing invariantly and
                    ' stripping both quote kinds. For example, "Rischio 'A' base" becomes
                    ' "RISCHIOABASE".
                    TitleSubTemplate = fRow.Titolo.Replace(" ", String.Empty).ToUpperInvariant
                    TitleSubTemplate = TitleSubTemplate.Replace("'", String.Empty)
                    TitleSubTemplate = TitleSubTemplate.Replace(Chr(34), String.Empty) ' 34 è il codice ASCII per le doppie virgolette usate come delimitatore
                    ' The template is 35 characters including "{0}", so a sub-key longer than 220
                    ' characters is cut to 220. This keeps key plus template within 255.
                    If (TitleSubTemplate.Length + TitleTemplate.Length) > 255 Then
                        TitleSubTemplate = TitleSubTemplate.Substring(0, 255 - TitleTemplate.Length)
                    End If
                End If
            End If
            'Select the model in the dialog and activate the event handler
            frmTool = New frmToolModelli()
            ' With the example above, the filter becomes
            ' "CEM476.docFTVRSchedaARCampo.RISCHIOABASE.Mod".
            frmTool.Filter = String.Format(TitleTemplate, TitleSubTemplate)
            ' On OK, e.Value is replaced with the chosen RTF and Cancel cleared. Otherwise the
            ' caller's value and Cancel stay as they were.
            If frmTool.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                e.Value = frmTool.SelectedRTF
                e.Cancel = False
            End If
            frmTool.Dispose()
        Catch ex As Exception
            ' Any exception cancels the insert.
            e.Cancel = True
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same filter from the grid's current row; boRTF chooses RTF or plain text. Unlike
    ''' InsertModelInSelection, no dialog appears without a current row. Returns empty when there is
    ''' no current row, the dialog is not confirmed, or an exception occurs.
    ''' </summary>
    Private Function command_InsertModel(ByRef boRTF As Boolean) As String
        Dim rtfModel As String = String.Empty
        Try
            Dim rowIndex As Integer
            Dim frmTool As frmToolModelli
            Dim TitleTemplate As String = "CEM476.docFTVRSchedaARCampo.{0}.Mod"
            Dim TitleSubTemplate As String = "*"

            ' Titolo della Norma
            rowIndex = If(grdAR.CurrentRow Is Nothing, Integer.MinValue, grdAR.CurrentRow.Index)
            If rowIndex >= 0 Then
                Dim r As DataGridViewGeneralCell = grdAR.Rows(rowIndex).Cells(0)
                Dim fRow As cemfuDataSet.docFTVRSchedaARCampoRow = CType(ConsumerDataSource, cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(r.GUID)

                'Select the model in the dialog and activate the event handler
                frmTool = New frmToolModelli()
                ' Uses the same title normalisation and 255-character cap as
                ' InsertModelInSelection.
                If fRow IsNot Nothing AndAlso Not fRow.IsTitoloNull Then
                    TitleSubTemplate = fRow.Titolo.Replace(" ", String.Empty).ToUpperInvariant
                    TitleSubTemplate = TitleSubTemplate.Replace("'", String.Empty)
                    TitleSubTemplate = TitleSubTemplate.Replace(Chr(34), String.Empty) ' 34 è il codice ASCII per le doppie virgolette usate come delimitatore
                    If (TitleSubTemplate.Length + TitleTemplate.Length) > 255 Then
                        TitleSubTemplate = TitleSubTemplate.Substring(0, 255 - TitleTemplate.Length)
                    End If
                End If

                frmTool.Filter = String.Format(TitleTemplate, TitleSubTemplate)

                If frmTool.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' boRTF is only read here, even though it is passed ByRef.
                    rtfModel = If(boRTF, frmTool.SelectedRTF, frmTool.SelectedTXT)
                End If
                frmTool.Dispose()
            End If

        Catch ex As Exception
            rtfModel = String.Empty
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return rtfModel
    End Function


#End Region


End Class
