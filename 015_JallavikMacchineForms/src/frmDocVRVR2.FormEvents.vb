' Wires the events of the VR2 document form: loading and saving the document, the hazard tree,
' editing of the AR card grid, and checking the document before a print. The load runs in order.
' eBeforeSync creates the header view table, eSync builds the load command, and eAfterSync picks
' the VR2 and CR2 rows, fills the view, creates the ReportManager and hooks its print event. Load
' then roots the tree at the VR2. lisNodeSelection holds the GUIDs of the checked hazards; the
' check-state handlers write and read it, and "sel" reports print only the cards of those hazards.
' lisNodeFilter drives which tree nodes are shown.
Imports Aga.Controls.Tree
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Export.Debugger
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Trees

Partial Public Class frmDocVRVR2
    Inherits frmDocVR
    Implements ISupportsEditExtended
    Implements IWinManagerReferenceWindow
    Implements IWinManagerReferenceSelection(Of cemfuDataSet.docFTVRSchedaARRow)

#Region " vars "

    'Filtro per nodo


#End Region

#Region " Events "

    ''' <summary>
    ''' Runs before every report the ReportManager prepares. Only report classes starting with
    ''' "docFTVR" are checked: pending changes are saved first, then a debugger checks the data and
    ''' the user chooses whether to print. Any handler step that sets e.Cancel stops the print.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(
                            sender As Object,
                            e As PrepareDataForReportCancelEventArgs)

        ' The previous debugger window reference is dropped before each print, so a new check
        ' result never reuses the old window.
        Me.ToolWindowDocumentDebugger = Nothing
        ' Other report classes skip the save and the check, but they still receive the local
        ' formula table at the end.
        If (e.ReportClassName.StartsWith("docFTVR")) Then

            'Viene sollecitata una stampa, è quindi necessario eseguire la validazione del documento per completare
            '  il processo di aggiornamento del documento.
            If (Me.IsDel AndAlso
                    Framework.App.BaseApp.Current.EventMan.Generate(205,
                                         e.ReportTitle,
                                         Me.CI)) _
            Then

                ' Prima di salvare va verificato se il cliente vuole effettuare comunque il salvataggio
                '   nonostante la scelta del pulsante per continuare in caso di stampa del documento.
                If (Framework.App.BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress) = enMsgBoxResult.Cancel) Then
                    ' The user refused the save, so the print is stopped and the document stays
                    ' unsaved.
                    e.Cancel = True
                Else
                    'L'utente vuole comunque salvare, appunto.
                    Dim updated As Boolean = False
                    ' The wait cursor is shown only while UpdateItem runs.
                    Using New clWaitCursor
                        updated = Me.UpdateItem()
                    End Using
                    ' A failed save shows the pending message and stops the print, so unsaved data
                    ' is never printed.
                    If (Not updated) Then
                        Framework.App.BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                        e.Cancel = True
                    End If
                End If

            End If

            'Eseguo la validazione dei dati
            If (Not e.Cancel) Then

                ' Both branches below assign it: a card debugger for "sel" reports and a VR
                ' debugger otherwise.
                Dim docFTVRSchedaDebugger As IDocumentDebugger = Nothing

                'Required for debug error tree
                ReportManager.ReportParameter(enDefaultReportParameters.Context.ToString) = Nothing

                ' Reports whose class name ends in "sel" print only the cards linked to the
                ' hazards checked in the tree.
                If (e.ReportClassName.EndsWith("sel")) Then

                    ' Stays Nothing when no hazard is checked. The card debugger below is then
                    ' built with Nothing.
                    Dim docFTVRSchedaSorted As cemfuDataSet.docFTVRSchedaRow() = Nothing
                    If ((Not Me.lisNodeSelection Is Nothing) AndAlso
                        (Me.lisNodeSelection.Count > 0)
                    ) Then

                        ' The query walks from hazards to relations to cards and skips deleted
                        ' rows at each step. Hazards of type "CAP" are excluded, and so are cards
                        ' that are not applicable or whose Tipo starts with "SC". Cards come out
                        ' in tree order (hazard NodoSX), so a card linked to two checked hazards
                        ' appears twice.
                        With CType(Me.ConsumerDataSource, cemfuDataSet)
                            docFTVRSchedaSorted = (
                                From per In .norPericolo
                                Where (per.RowState <> DataRowState.Deleted) AndAlso
                                      (per.IsTipoNull OrElse per.Tipo <> "CAP") AndAlso
                                      Me.lisNodeSelection.Contains(per.GUID)
                                Join rel In .relVRSchedaPericolo.Where(Function(r As cemfuDataSet.relVRSchedaPericoloRow) r.RowState <> DataRowState.Deleted)
                                    On per.GUID Equals rel.GUID_norPericolo
                                Join scheda In .docFTVRScheda.Where(
                                        Function(row As cemfuDataSet.docFTVRSchedaRow) As Boolean
                                            ' A card passes only when it is live, Applicabile is
                                            ' set and non-zero, and Tipo is set and does not start
                                            ' with "SC". A null Applicabile or Tipo rejects the
                                            ' card.
                                            Dim permitted As Boolean = False
                                            If (row.RowState <> DataRowState.Deleted) AndAlso
                                               (Not row.IsApplicabileNull) AndAlso
                                               (row.Applicabile <> 0) AndAlso
                                               (Not row.IsTipoNull) AndAlso
                                               (Not row.Tipo.StartsWith("SC")) _
                                            Then
                                                permitted = True
                                            End If
                                            Return permitted
                                        End Function)
                                    On rel.GUIDP_VRScheda Equals scheda.GUID
                                Order By per.NodoSX
                                Select scheda).ToArray
                        End With

                    End If

                    ' The Context parameter was cleared above, so an empty result leaves it
                    ' Nothing rather than keeping an earlier selection.
                    If (Not docFTVRSchedaSorted Is Nothing) AndAlso
                       (docFTVRSchedaSorted.Length <> 0) _
                    Then
                        ReportManager.ReportParameter(enDefaultReportParameters.Context.ToString) = docFTVRSchedaSorted
                    End If

                    ' Built even when the array is Nothing or empty.
                    docFTVRSchedaDebugger = New clVRSchedaDebugger(Of cemfuDataSet.docFTVRSchedaRow)(docFTVRSchedaSorted)

                Else

                    ' Non-"sel" reports check only the VR2 header row.
                    docFTVRSchedaDebugger = New clVRDebugger(Of cemfuDataSet.docFTVRRow)(
                        New cemfuDataSet.docFTVRRow() {Me.SelectedVR2})

                End If

                ' The event args and an error-code offset of 1000 are handed to the debugger
                ' through its Parameters bag before its results are read.
                With docFTVRSchedaDebugger
                    .Parameters("PrepareDataForReportEventArgs") = e
                    .Parameters("ErrorCodeIncrement") = 1000
                    .CI = Me.CI
                    .ReportTitle = e.ReportTitle
                    ' In FastDebug mode no question is shown, and e.Cancel keeps its value, which
                    ' at this point is False, so the print goes on.
                    If (Not .FastDebug) Then
                        ' Yes prints anyway. OK or No stops the print and opens the debugger
                        ' window with the results, unless FullDebug is set. Any other answer only
                        ' stops the print.
                        Select Case Framework.App.BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
                            Case enMsgBoxResult.Yes
                                e.Cancel = False
                            Case enMsgBoxResult.OK,
                                 enMsgBoxResult.No
                                e.Cancel = True
                                Using New clWaitCursor
                                    If (Not .FullDebug) Then
                                        Me.ShowToolWindowDocumentDebugger(.Results)
                                    End If
                                End Using
                            Case Else
                                e.Cancel = True
                        End Select
                    End If

                End With

            End If

        End If

        ' Runs for every report that is still going ahead, not only the docFTVR ones.
        If (Not e.Cancel) Then
            ' The app must be a CEMApp for this cast to work.
            Dim localReportDataSource As DataSet = CType(Framework.App.BaseApp.Current, App.CEMApp).LocalReportDataSource
            ' The formula table is optional. When the data source has no "LocalReportFormula"
            ' table, both parameters below are left unset.
            Dim localReportFormula As DataTable = If(localReportDataSource.Tables.Contains("LocalReportFormula"),
                                                     localReportDataSource.Tables("LocalReportFormula"),
                                                     Nothing)
            If (Not localReportFormula Is Nothing) Then
                ReportManager.ReportParameter(enDefaultReportParameters.LocalReportFormula.ToString) = localReportFormula
                ' The locale parameter is set to the literal text "{@ReportLocale}", not to a
                ' resolved language.
                ReportManager.ReportParameter(enDefaultReportParameters.ReportLocale.ToString) = "{@ReportLocale}"
            End If
        End If

    End Sub

    Private Sub tvStruttura_SelectionChange(
                            sender As System.Object,
                            e As System.EventArgs)

        ' The selected node must be a NodeOrderedPericolo (or Nothing), or the cast throws.
        Me.priViewNode(CType(Me.tvStruttura.SelectedNode, NodeOrderedPericolo))

    End Sub

    ''' <summary>
    ''' Decides whether a tree row is hidden (e.Cancel = True). Only hazard rows are judged while
    ''' lisNodeFilter is set; other rows and a null filter list leave e.Cancel unchanged.
    ''' </summary>
    Private Sub tvStruttura_NodesFilter(ByVal sender As Object, ByVal e As Jallavik.Framework.CancelEventArgs(Of DataRow))

        Dim tableName As String
        Dim norPericoloRowFlt As cemfuDataSet.norPericoloRow
        Dim schedaApplicabile As Byte
        Dim schedaConforme As Byte
        Dim docFTVRSchedaFlt As cemfuDataSet.docFTVRSchedaRow()

        If (Not Me.lisNodeFilter Is Nothing) AndAlso
           (Not e.Value Is Nothing) AndAlso
           ((TypeOf e.Value Is cemfuDataSet.norPericoloRow)) _
        Then

            norPericoloRowFlt = CType(e.Value, cemfuDataSet.norPericoloRow)

            ' A null Tipo counts as an empty string, so it is judged like any non-"CAP" hazard.
            tableName = If((norPericoloRowFlt.IsTipoNull), String.Empty, norPericoloRowFlt.Tipo)

            ' Shown by default. This is also the result when lisNodeFilter is empty.
            e.Cancel = False
            ' "CAP" hazards are always shown, whatever the filter.
            If (tableName <> "CAP") Then

                ' Item2 of the result holds the cards linked to this hazard. Only the first card
                ' is looked at below.
                Dim pericoloSchede = Me.priLoadPericoloSchede(norPericoloRowFlt)

                docFTVRSchedaFlt =
                    If((pericoloSchede Is Nothing),
                       Nothing,
                       pericoloSchede.Item2)

                ' 0 stands in for "no card" as well as for a null Applicabile, so a hazard without
                ' cards matches "App000".
                schedaApplicabile = 0
                schedaConforme = 0
                If (Not docFTVRSchedaFlt Is Nothing) AndAlso
                   (docFTVRSchedaFlt.Length > 0) _
                Then

                    schedaApplicabile = CByte(If(docFTVRSchedaFlt(0).IsApplicabileNull, 0, docFTVRSchedaFlt(0).Applicabile))

                    ' Conforme is read only for applicable cards. Otherwise it stays 0, so
                    ' "Con000" cannot match a non-applicable card.
                    If (schedaApplicabile = 1) Then
                        schedaConforme = CByte(If(docFTVRSchedaFlt(0).IsConformeNull, 0, docFTVRSchedaFlt(0).Conforme))
                    End If

                End If

                ' The filters are ORed. The first match shows the node and leaves the loop. Each
                ' known filter that fails sets Cancel to True, and unknown codes keep the previous
                ' value. Example: filters {"App000","Con001"} on a card with Applicabile 1 and
                ' Conforme 1 hides it at App000 and then shows it at Con001. With Conforme 0, both
                ' fail and the node is hidden.
                For Each nodeFilter As String In Me.lisNodeFilter

                    Select Case nodeFilter

                        ' Matches cards that are not applicable, or hazards with no card.
                        Case "App000"
                            If (schedaApplicabile = 0) Then
                                e.Cancel = False
                                Exit For
                            Else
                                e.Cancel = True
                            End If

                        ' Matches applicable cards with Conforme 0.
                        Case "Con000"
                            If (schedaApplicabile = 1) AndAlso
                               (schedaConforme = 0) _
                            Then
                                e.Cancel = False
                                Exit For
                            Else
                                e.Cancel = True
                            End If

                        ' Matches applicable cards with Conforme 1.
                        Case "Con001"
                            If (schedaApplicabile = 1) AndAlso
                               (schedaConforme = 1) _
                            Then
                                e.Cancel = False
                                Exit For
                            Else
                                e.Cancel = True
                            End If

                        ' Matches applicable cards with Conforme 255.
                        Case "Con255"
                            If (schedaApplicabile = 1) AndAlso
                               (schedaConforme = 255) _
                            Then
                                e.Cancel = False
                                Exit For
                            Else
                                e.Cancel = True
                            End If

                        ' Matches cards whose Applicabile is 255.
                        Case "App255"
                            If (schedaApplicabile = 255) Then
                                e.Cancel = False
                                Exit For
                            Else
                                e.Cancel = True
                            End If

                        Case Else
                            'Non fare nulla.

                    End Select

                Next

            Else

                e.Cancel = False

            End If

        End If

    End Sub

    Private Sub tvStruttura_CheckStateGetting(
                    sender As Object,
                    e As BaseTreeModelDataCheckStateCancelEventArgs)

        ' The tree asks for each node's check box state. A node is checked only when its GUID is
        ' in lisNodeSelection; a null node, or a null or empty list, gives unchecked.
        Dim nodeoOrd As BaseNode = e.Node

        If (nodeoOrd Is Nothing) Then
            e.CheckStateEnableDisable = enEnableDisableCheckState.UncheckedExplicit
        Else
            If (Not Me.lisNodeSelection Is Nothing) AndAlso
               (Me.lisNodeSelection.Count > 0) _
            Then
                If (Me.lisNodeSelection.Contains(nodeoOrd.GUID)) Then
                    e.CheckStateEnableDisable = enEnableDisableCheckState.CheckedExplicit
                Else
                    e.CheckStateEnableDisable = enEnableDisableCheckState.UncheckedExplicit
                End If
            Else
                e.CheckStateEnableDisable = enEnableDisableCheckState.UncheckedExplicit
            End If
        End If

    End Sub

    ''' <summary>
    ''' Checking or unchecking a node applies to the node and its whole subtree, and the change is
    ''' stored in lisNodeSelection. A null node cancels the change.
    ''' </summary>
    Private Sub tvStruttura_CheckStatePutting(
                    sender As Object,
                    e As BaseTreeModelDataCheckStateCancelEventArgs)

        ' The node must be a NodeOrdered, or the cast throws.
        Dim nodeoOrd As NodeOrdered = CType(e.Node, NodeOrdered)
        If (Not nodeoOrd Is Nothing) Then

            ' The rows are nested sets, so the node's subtree is every row whose NodoSX/NodoDX
            ' range lies inside the node's range. Example: a node 2..9 selects itself plus rows
            ' 3..4 and 5..8, but not 10..11.
            Dim norPericoli = CType(CType(Me.ConsumerDataSource, cemfuDataSet).norPericolo.Select(
                String.Format(" NodoSX >= {0} AND NodoDX <= {1} ",
                              nodeoOrd.NodoSX,
                              nodeoOrd.NodoDX),
                " NodoSX "
            ), cemfuDataSet.norPericoloRow())

            If (Not norPericoli Is Nothing) AndAlso
               (norPericoli.Length > 0) _
            Then
                For Each norPericoloRow As cemfuDataSet.norPericoloRow In norPericoli

                    If (norPericoloRow.RowState <> DataRowState.Deleted) Then

                        If (e.CheckStateEnableDisable = enEnableDisableCheckState.CheckedExplicit) Then
                            ' The list is created on the first check.
                            If (Me.lisNodeSelection Is Nothing) Then
                                Me.lisNodeSelection = New List(Of Guid) From {norPericoloRow.GUID}
                            Else
                                ' GUIDs are never added twice, so the count below is the number of
                                ' distinct checked hazards.
                                If (Not Me.lisNodeSelection.Contains(norPericoloRow.GUID)) Then
                                    Me.lisNodeSelection.Add(norPericoloRow.GUID)
                                End If
                            End If
                        Else
                            If (Not Me.lisNodeSelection Is Nothing) AndAlso
                               (Me.lisNodeSelection.Contains(norPericoloRow.GUID)) _
                            Then
                                ' Unchecking a subtree leaves the rest of the list untouched.
                                Me.lisNodeSelection.Remove(norPericoloRow.GUID)
                            End If
                        End If

                    End If
                Next
            End If

            ' SchedeSelezionate counts checked hazard GUIDs, not cards; it is 0 while nothing was
            ' ever checked.
            Me.SchedeSelezionate = If(Me.lisNodeSelection Is Nothing, 0, Me.lisNodeSelection.Count)
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub tvStruttura_NodeMouseClick(
                    sender As Object,
                    e As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs)

        ' The menu opens only on a right click over a node whose Tag is a BaseNode. Clicks on
        ' empty space do nothing.
        If ((Not e.Node Is Nothing) AndAlso
            (Not e.Node.Tag Is Nothing) AndAlso
            (TypeOf e.Node.Tag Is BaseNode) AndAlso
            (e.Button = MouseButtons.Right)
        ) _
        Then
            ' e.X and e.Y are used as coordinates relative to the tree control.
            Me.ContextMenuTree.Show(Me.tvStruttura, New Point(e.X, e.Y))
        End If

    End Sub

    ''' <summary>
    ''' Special edit of an AR grid cell. A "PIC" cell with no stored image starts the picture
    ''' insertion directly. Every other cell, including a "PIC" cell that already has images, opens
    ''' the field tool window.
    ''' </summary>
    Private Sub grdAR_eSpecialEditing(sender As Object, e As DataGridViewCellEventArgs)

        ' Despite the name, True here means "open the field tool window".
        Dim errorEdit As Boolean = True

        If (Not sender Is Nothing) AndAlso
           (TypeOf sender Is DataGridViewGeneralCell) _
        Then

            With CType(sender, DataGridViewGeneralCell)

                Select Case .Tipo

                    Case "PIC"
                        If (Me.ImagesCountForGuid(.GUID) = 0) Then

                            ' The args start out with no image and with Cancel already set to True
                            ' before the command gets them.
                            Dim cw As New CancelEventArgs(Of Image)(CType(Nothing, Image))
                            cw.Cancel = True

                            'Editing not permitted.
                            errorEdit = False

                            Me.command_InsertPictureInSelection(sender, cw)

                        End If

                End Select

                If (errorEdit) Then
                    'Edit on values of and Ar.
                    Me.ShowToolWindowARCampo(.GUID)
                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Runs each time the grid shows an editor for a cell; only rtfEditor controls are touched.
    ''' </summary>
    Private Sub grdAR_eEditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs)

        If (TypeOf e.Control Is rtfEditor) Then

            Dim rtfEditor As rtfEditor = CType(e.Control, rtfEditor)

            'Si aggiunge il flag sulla riposizione del controllo per la visulazione della grafica.
            rtfEditor.RepositionEditingControlOnValueChange = Me.RepositionEditingControlOnValueChange

            'Si agiungono le gestioni per il browser delle immagini.
            If (rtfEditor.CommandDelegate("InsertPictureInSelection") Is Nothing) Then
                ' A delegate is bound only when none is set, so a reused editor does not get bound
                ' twice. The matching toolbar button is shown together with its delegate.
                rtfEditor.CommandDelegate("InsertPictureInSelection") =
                    Sub(a, b) Me.command_InsertPictureInSelection(a, b)
                rtfEditor.VisibleInsertPictures = True
            End If

            ' Same rule for the model insertion command.
            If (rtfEditor.CommandDelegate("InsertModelInSelection") Is Nothing) Then
                rtfEditor.CommandDelegate("InsertModelInSelection") =
                    Sub(a, b) Me.command_InsertModelInSelection(a, b)
                rtfEditor.VisibleInsertModels = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each finished cell edit is written to the field through priEditCampo. A refusal shows the
    ''' pending message, but the cell keeps the typed value.
    ''' </summary>
    Private Sub grdAR_eCellEndEdit(sender As Object, e As DataGridViewCellEventArgs)

        With CType(sender, DataGridViewGeneralCell)
            If (Not Me.priEditCampo(.GUID, .Value)) Then
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End With

    End Sub

    ''' <summary>
    ''' Toggles a cell between read-only (RO) and read-write (RW), keeping the last letter: ROR
    ''' becomes RWR, RWX becomes ROX. Other values pass through unchanged. When controls are
    ''' disabled, nothing changes and e.Cancel keeps its incoming value.
    ''' </summary>
    Private Sub grdAR_eChangingCellStateReadWrite(
                            sender As Object,
                            e As CancelEventArgs(Of String))

        If (Me.EnableControls) Then
            With CType(sender, DataGridViewGeneralCell)

                If (e.Value = "ROR") Then
                    'Sostituisce per coerenza con lo stato delle pre condizioni. "ROR"
                    e.Value = "RWR"
                ElseIf (e.Value = "ROX") Then
                    'Sostituisce per coerenza con lo stato delle pre condizioni. "ROX"
                    e.Value = "RWX"
                ElseIf (e.Value = "RWR") Then
                    'Sostituisce per coerenza con lo stato delle pre condizioni. "RWR"
                    e.Value = "ROR"
                ElseIf (e.Value = "RWX") Then
                    'Sostituisce per coerenza con lo stato delle pre condizioni. "RWX"
                    e.Value = "ROX"
                End If

                ' The toggled state is written through priEditCampoStato, and a refusal cancels
                ' the toggle and shows the message.
                e.Cancel = (Not Me.priEditCampoStato(.GUID, e.Value))

                If (e.Cancel) Then
                    Framework.App.BaseApp.Current.EventMan.Display()
                End If

            End With
        End If

    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' A docking change drops the tool window references, as the title bar double click does in
    ''' frmDocVRVR2_ExecuteUICommand.
    ''' </summary>
    Private Sub frmDocVRVR2_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
        ToolWindowARCampo = Nothing
        ToolWindowDocumentDebugger = Nothing
    End Sub

    ''' <summary>
    ''' The header view must exist before the load, so that eAfterSync can fill it with the same
    ''' field list.
    ''' </summary>
    Private Sub frmDocVRVR2_eBeforeSync(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeSync
        cDsHelper.CreateJoinDataTable(DOCFTVR_VIEW, ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS)
    End Sub

    ''' <summary>
    ''' The VR2 is loaded with its hazards and cards; a linked CR2 (the "VR1.GUID" the WinManager
    ''' hands over) comes in the same command as "vr2;cr2". The AR cards, fields, their relations
    ''' and blobs are loaded up front only in FOREGROUND mode; in BACKGROUND mode
    ''' priLoadPericoloSchede loads them per hazard.
    ''' </summary>
    Private Sub frmDocVRVR2_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eSync

        ' Set only when the form was opened together with a CR2. Otherwise the command keeps the
        ' key it was given.
        Dim objVR1GUID As Object = ExtraParameters("VR1.GUID")

        If objVR1GUID IsNot Nothing Then
            e.Command.KeyValue = Parameters.ObjectGUID.ToString() & ";" & objVR1GUID.ToString()
            e.Command.KeyType = enKeyType.ItemList
        End If

        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTEsterno")
        e.Command.ChildTables.Add("norPericolo")
        e.Command.ChildTables.Add("docFTVRScheda")
        e.Command.ChildTables.Add("relVRSchedaPericolo")
        e.Command.ChildTables.Add("relVRSchedaRequisito")
        ' The hazards come in two steps, the VR2's own tree and then the hazard each card links to; the second adds
        ' to the first (cleared, the tree lost its ROOT and showed no hazard once one had a card).
        e.Command.LoadParameters("norPericolo").ClearBeforeFill = False

        ' Values other than "FOREGROUND" skip these tables here.
        If SyncMode = "FOREGROUND" Then
            e.Command.ChildTables.Add("docFTVRSchedaAR")
            e.Command.ChildTables.Add("docFTVRSchedaARCampo")
            e.Command.ChildTables.Add("relARCampoCartello")
            e.Command.ChildTables.Add("relARCampoNorma")
            e.Command.ChildTables.Add("relARCampoPericolo")
            e.Command.ChildTables.Add("relARCampoRequisito")
            e.Command.ChildTables.Add("norCartello")
            e.Command.ChildTables.Add("relRTFAllegato")
            e.Command.ChildTables.Add("fraBLOB")
            ' The "Lite" configuration of the blob load is set to "LITE".
            e.Command.LoadParameters("fraBLOB").Configuration("Lite") = "LITE"
        End If

        ' The header viewer table is loaded in both modes.
        e.Command.ChildTables.Add("ReportHeaderViewer")

    End Sub

    ''' <summary>
    ''' VR2 and its CR2 are selected first, then the header view is filled, then SelectedDocument
    ''' is set, since priLoadNorma reads the CR2's norm. AcceptChanges runs last, so the rows loaded
    ''' here are not pending changes.
    ''' </summary>
    Private Sub frmDocVRVR2_eAfterSync(sender As Object, e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync

        Try
            Dim mydsReport As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            Dim objVR1GUID As Object = ExtraParameters("VR1.GUID")

            ' FindByGUID returns Nothing when the VR2 row did not load. The code below tolerates
            ' that, and SelectedDocument becomes Nothing too.
            SelectedVR2 = mydsReport.docFTVR.FindByGUID(Parameters.ObjectGUID)

            If objVR1GUID IsNot Nothing Then
                SelectedVR1 = mydsReport.docFTVR.FindByGUID(CType(objVR1GUID, Guid))
            End If

            cDsHelper.InsertJoinIntoDataTable(ConsumerDataSource.Tables(DOCFTVR_VIEW), mydsReport.docFTVR, DOCFTVR_VIEW_FIELDS)

            SelectedDocument = If(SelectedVR2 Is Nothing, Nothing, SelectedVR2.FascicoloTecnicoRow)

            priLoadNorma()

            ' The report manager is keyed "DataMemberTable.Tipo". Its language is the lower-cased
            ' localisation, or "it" when none is set; for example "EN" gives "en".
            MyBase.ReportManager = New Global.Jallavik.Macchine.Reports.clReportMan(String.Format("{0}.{1}", DataMemberTable, Tipo),
                                                   If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
            ' Each sync creates a new manager and hooks this handler to it.
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

            ReportManager.InitAutorizzazioni(14034, 14035, AutorizzazioneUtente)

            mydsReport.AcceptChanges()

        Catch ex As Exception
            ' Any exception is only logged. The remaining steps are skipped, so AcceptChanges does
            ' not run and the loaded rows can stay as pending changes.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' A field's editor still open in grdAR ends its edit before the close question, which then knows of its text.
        grdAR.EndEdit()
        MyBase.OnFormClosing(e)
    End Sub

    ''' <summary>
    ''' The update saves the VR2 (with its CR2, keyed "vr2;cr2") and the tables the card editing
    ''' changes.
    ''' </summary>
    Private Sub frmDocVRVR2_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        ' A field's editor still open in grdAR ends its edit, so the text typed in it is saved too.
        grdAR.EndEdit()

        ' Built the same way as in eSync, so the save covers the same VR2 and CR2 pair that was
        ' loaded.
        Dim objVR1GUID As Object = ExtraParameters("VR1.GUID")

        If objVR1GUID IsNot Nothing Then
            e.Command.KeyValue = Parameters.ObjectGUID.ToString() & ";" & objVR1GUID.ToString()
            e.Command.KeyType = enKeyType.ItemList
        End If

        ' FascicoloTecnico, docFTEsterno and ReportHeaderViewer are loaded but not listed here, so
        ' they are not part of this update command.
        e.Command.ChildTables.Add("docFTVRScheda")
        e.Command.ChildTables.Add("relVRSchedaPericolo")
        e.Command.ChildTables.Add("relVRSchedaRequisito")
        e.Command.ChildTables.Add("docFTVRSchedaAR")
        e.Command.ChildTables.Add("docFTVRSchedaARCampo")
        e.Command.ChildTables.Add("relARCampoCartello")
        e.Command.ChildTables.Add("relARCampoNorma")
        e.Command.ChildTables.Add("relARCampoPericolo")
        e.Command.ChildTables.Add("relARCampoRequisito")
        e.Command.ChildTables.Add("norPericolo")
        e.Command.ChildTables.Add("relRTFAllegato")
        e.Command.ChildTables.Add("fraBLOB")
        e.Command.ChildTables.Add("norCartello")

        ' Refreshes the counters while the update command is being built.
        priViewCounter()

    End Sub

    ''' <summary>
    ''' The tree is rooted at the VR2's hazard; its second column shows the header of the card
    ''' model's requirement or hazard field.
    ''' </summary>
    Private Sub frmDocVRVR2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The second column header is set before the reload, so the tree is built with it in
            ' place.
            Me.tvStruttura.ColumnSecondHeader = Me.priGetTreeSecondHeader()

            ' Relies on SelectedVR2, which eAfterSync set during the load.
            Me.tvStruttura.ReloadTree(SelectedVR2)

            ActivateWithParameters(Parameters)

            priViewCounter()
        Catch ex As Exception
            ' A failure here is logged and the form stays open with whatever was built so far.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

End Class
