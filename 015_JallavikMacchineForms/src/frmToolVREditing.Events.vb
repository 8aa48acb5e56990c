' Event handlers for a dockable tool window that edits the VR row chosen in a master document
' window. Pericoli and cartelli move between a "raccolte" grid and a "selezione" grid by key,
' double-click, link or drag-drop. Each move goes through OnSelectAndUnSelectPericoli or
' OnSelectAndUnSelectCartelli, where True selects and False unselects; on success the window
' refreshes pane P1 or P2, and on failure it shows the EventMan message. The window follows the
' master: it holds DockStateChanged while visible and ActiveDocumentChanged while the master is
' docked as a Document. Picture links call the master's named command delegates, and a user close
' hides the window instead of closing it.
#Region " Imports "
Imports System.ComponentModel

Imports BrightIdeasSoftware

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.DB
Imports Jallavik.Framework.StringUtilities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.DialogBox
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Documents

Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core.BaseApp
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.Export
#End Region

Partial Public Class frmToolVREditing
    Inherits DockContent
    Implements IWinManagerToolWindow

#Region " Private Declarations "
#End Region

#Region " Controls "
#End Region

#Region " Form Events "

    ''' <summary>
    ''' Space or Enter on the selection grid unselects its selected pericoli; setting Handled stops
    ''' the grid from also processing the key.
    ''' </summary>
    Private Sub grdPericoliSelezione_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdPericoliSelezione.KeyUp
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            If OnSelectAndUnSelectPericoli(grdPericoliSelezione.SelectedObjects, False) Then
                ' Refresh della grid dei pericoli della selezione
                OnRefreshPaneNode(P1.PaneNode)
            Else
                ' A False result means nothing was changed, so the pane is not refreshed and the
                ' pending EventMan message is displayed instead.
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shared by GotFocus and SelectionChanged. The unselect link is enabled only when a VR is
    ''' loaded, this grid has focus and at least one row is selected. A SelectionChanged raised
    ''' while focus is elsewhere therefore leaves the link disabled.
    ''' </summary>
    Private Sub grdPericoliSelezione_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdPericoliSelezione.GotFocus, grdPericoliSelezione.SelectionChanged
        ' Assegnazione proprietà
        Dim boCanEnabled As Boolean = SelectedVR IsNot Nothing AndAlso grdPericoliSelezione.Focused AndAlso grdPericoliSelezione.SelectedObjects IsNot Nothing AndAlso grdPericoliSelezione.SelectedObjects.Count > 0
        labUnSelectPericolo.Enabled = boCanEnabled

    End Sub

    ''' <summary>
    ''' After the grid loses focus, the link stays enabled only if the link itself now holds focus,
    ''' so moving from the grid onto the link keeps it usable. Moving anywhere else disables it.
    ''' </summary>
    Private Sub grdPericoliSelezione_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdPericoliSelezione.LostFocus
        ' Assegnazione proprietà
        labUnSelectPericolo.Enabled = labUnSelectPericolo.Focused

    End Sub

    ''' <summary>
    ''' Builds group header titles. A null group key gets a localized count of every item in the
    ''' grid: exactly 1 item uses the singular string, and any other count, such as 3 or 0, goes
    ''' into the plural "{0}" format. A non-null key is shown with ToString.
    ''' </summary>
    Private Function grdPericoliSelezione_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Dim strGroup As String = String.Empty

        Try
            If Framework.App.BaseApp.IsNull(groupKey) Then
                If grdPericoliSelezione.Items.Count = 1 Then
                    strGroup = Framework.App.BaseApp.GetString("1 pericolo selezionato")
                Else
                    strGroup = Framework.App.BaseApp.GetStringFormat("{0} pericoli selezionati", grdPericoliSelezione.Items.Count)
                End If
            Else
                strGroup = groupKey.ToString
            End If
        Catch exGeneric As Exception
            ' Any failure while building the title yields an empty header instead of letting the
            ' exception escape the grouping code.
            strGroup = String.Empty
        End Try

        Return strGroup

    End Function

    ''' <summary>
    ''' Selects (True) the rows highlighted in the pericoli raccolte grid, then refreshes P1, which
    ''' shows the current selection.
    ''' </summary>
    Private Sub labSelectPericolo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labSelectPericolo.LinkClicked

        ' Refresh granulare delle subgrid
        If OnSelectAndUnSelectPericoli(grdPericoliRaccolte.SelectedObjects, True) Then
            ' Refresh della grid dei pericoli della selezione
            OnRefreshPaneNode(P1.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Unselects (False) the rows highlighted in the pericoli selection grid; the same P1 refresh
    ''' or message display follows.
    ''' </summary>
    Private Sub labUnSelectPericolo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labUnSelectPericolo.LinkClicked

        ' Refresh granulare delle subgrid
        If OnSelectAndUnSelectPericoli(grdPericoliSelezione.SelectedObjects, False) Then
            ' Refresh della grid dei pericoli della selezione
            OnRefreshPaneNode(P1.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' A drop onto the cartelli raccolte grid is accepted only from the cartelli selection grid and
    ''' only with at least one dragged model. Move signals that the cartelli leave the selection;
    ''' any other source, including this grid itself, gets None.
    ''' </summary>
    Private Sub grdCartelliRaccolte_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCartelliRaccolte.ModelCanDrop

        ' Controllo del drop
        If e.SourceListView Is grdCartelliSelezione AndAlso e.SourceModels IsNot Nothing AndAlso e.SourceModels.Count > 0 Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Dropping here unselects (False) the dragged cartelli, the reverse of a drop onto the
    ''' selection grid.
    ''' </summary>
    Private Sub grdCartelliRaccolte_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCartelliRaccolte.ModelDropped

        If OnSelectAndUnSelectCartelli(e.SourceModels, False) Then
            ' Refresh della grid dei cartelli della selezione
            OnRefreshPaneNode(P2.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking in raccolte selects (True) its highlighted cartelli and refreshes P2.
    ''' </summary>
    Private Sub grdCartelliRaccolte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCartelliRaccolte.DoubleClick

        ' Selezione degli oggetti selezionati
        If OnSelectAndUnSelectCartelli(grdCartelliRaccolte.SelectedObjects, True) Then
            ' Refresh della grid dei cartelli della selezione
            OnRefreshPaneNode(P2.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Keyboard twin of the double-click: Space or Enter selects the highlighted cartelli and marks
    ''' the key handled.
    ''' </summary>
    Private Sub grdCartelliRaccolte_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCartelliRaccolte.KeyUp
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            If OnSelectAndUnSelectCartelli(grdCartelliRaccolte.SelectedObjects, True) Then
                ' Refresh della grid dei cartelli della selezione
                OnRefreshPaneNode(P2.PaneNode)
            Else
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enables the select link under the same three conditions used for the pericoli selection
    ''' grid: a loaded VR, focus on this grid and a non-empty selection.
    ''' </summary>
    Private Sub grdCartelliRaccolte_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCartelliRaccolte.GotFocus, grdCartelliRaccolte.SelectionChanged
        ' Assegnazione proprietà
        Dim boCanEnabled As Boolean = SelectedVR IsNot Nothing AndAlso grdCartelliRaccolte.Focused AndAlso grdCartelliRaccolte.SelectedObjects IsNot Nothing AndAlso grdCartelliRaccolte.SelectedObjects.Count > 0
        labSelectCartello.Enabled = boCanEnabled

    End Sub

    ''' <summary>
    ''' The select link stays enabled only when focus has moved onto that link.
    ''' </summary>
    Private Sub grdCartelliRaccolte_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCartelliRaccolte.LostFocus
        ' Assegnazione proprietà
        labSelectCartello.Enabled = labSelectCartello.Focused

    End Sub

    ''' <summary>
    ''' Mirrors the raccolte drop check. Only models dragged from the raccolte grid are accepted,
    ''' and the Link effect shows they are being added to the selection.
    ''' </summary>
    Private Sub grdCartelliSelezione_ModelCanDrop(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCartelliSelezione.ModelCanDrop
        ' Controllo del drop
        If e.SourceListView Is grdCartelliRaccolte AndAlso e.SourceModels IsNot Nothing AndAlso e.SourceModels.Count > 0 Then
            e.Effect = DragDropEffects.Link
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' Dropping here selects (True) the dragged cartelli and then refreshes P2.
    ''' </summary>
    Private Sub grdCartelliSelezione_ModelDropped(ByVal sender As Object, ByVal e As BrightIdeasSoftware.ModelDropEventArgs) Handles grdCartelliSelezione.ModelDropped

        If OnSelectAndUnSelectCartelli(e.SourceModels, True) Then
            ' Refresh della grid dei cartelli della selezione
            OnRefreshPaneNode(P2.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking in the selection grid unselects (False) its highlighted cartelli.
    ''' </summary>
    Private Sub grdCartelliSelezione_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCartelliSelezione.DoubleClick

        ' Deselezione degli oggetti selezionati
        If OnSelectAndUnSelectCartelli(grdCartelliSelezione.SelectedObjects, False) Then
            ' Refresh della grid dei cartelli della selezione
            OnRefreshPaneNode(P2.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Space or Enter unselects the highlighted cartelli, the same action as a double-click on this
    ''' grid.
    ''' </summary>
    Private Sub grdCartelliSelezione_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCartelliSelezione.KeyUp
        If e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            e.Handled = True
            If OnSelectAndUnSelectCartelli(grdCartelliSelezione.SelectedObjects, False) Then
                ' Refresh della grid dei cartelli della selezione
                OnRefreshPaneNode(P2.PaneNode)
            Else
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enables the unselect link only with a loaded VR, focus on this grid and at least one
    ''' selected row.
    ''' </summary>
    Private Sub grdCartelliSelezione_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCartelliSelezione.GotFocus, grdCartelliSelezione.SelectionChanged
        ' Assegnazione proprietà
        Dim boCanEnabled As Boolean = SelectedVR IsNot Nothing AndAlso grdCartelliSelezione.Focused AndAlso grdCartelliSelezione.SelectedObjects IsNot Nothing AndAlso grdCartelliSelezione.SelectedObjects.Count > 0
        labUnSelectCartello.Enabled = boCanEnabled

    End Sub

    ''' <summary>
    ''' The unselect link stays enabled only if it is the control that now has focus.
    ''' </summary>
    Private Sub grdCartelliSelezione_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles grdCartelliSelezione.LostFocus
        ' Assegnazione proprietà
        labUnSelectCartello.Enabled = labUnSelectCartello.Focused

    End Sub

    ''' <summary>
    ''' Same title rule as the pericoli converter, using the cartelli strings and this grid's total
    ''' item count for a null key. Errors produce an empty title.
    ''' </summary>
    Private Function grdCartelliSelezione_GroupKeyToTitleConverter(ByVal groupKey As Object) As String
        Dim strGroup As String = String.Empty

        Try
            If Framework.App.BaseApp.IsNull(groupKey) Then
                If grdCartelliSelezione.Items.Count = 1 Then
                    strGroup = Framework.App.BaseApp.GetString("1 cartello selezionato")
                Else
                    strGroup = Framework.App.BaseApp.GetStringFormat("{0} cartelli selezionati", grdCartelliSelezione.Items.Count)
                End If
            Else
                strGroup = groupKey.ToString
            End If
        Catch exGeneric As Exception
            strGroup = String.Empty
        End Try

        Return strGroup

    End Function

    ''' <summary>
    ''' Selects (True) the cartelli highlighted in the raccolte grid, then refreshes P2.
    ''' </summary>
    Private Sub labSelectCartello_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labSelectCartello.LinkClicked

        ' Refresh granulare delle subgrid
        If OnSelectAndUnSelectCartelli(grdCartelliRaccolte.SelectedObjects, True) Then
            ' Refresh della grid dei cartelli della selezione
            OnRefreshPaneNode(P2.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ''' <summary>
    ''' Unselects (False) the cartelli highlighted in the selection grid, then refreshes P2.
    ''' </summary>
    Private Sub labUnSelectCartello_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labUnSelectCartello.LinkClicked

        ' Refresh granulare delle subgrid
        If OnSelectAndUnSelectCartelli(grdCartelliSelezione.SelectedObjects, False) Then
            ' Refresh della grid dei cartelli della selezione
            OnRefreshPaneNode(P2.PaneNode)
        Else
            Framework.App.BaseApp.Current.EventMan.Display()
        End If

    End Sub

    ' Eventi chiamati nella sub GUIUpdate
    ' Filtri pericoli
    Private Sub buFiltroRaccoltaPericoli_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles buFiltroRaccoltaPericoli.DropDownOpening
        ' Rebuilds the raccolta summary before the dropdown opens, so its items reflect the
        ' current data.
        SyncRiepilogoRaccoltePericoli()

    End Sub

    Private Sub mnuAllRaccoltePericoli_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllRaccoltePericoli.Click
        ' The sender is cast to ToolStripMenuItem, and its Tag is passed on as text. A Tag of
        ' Nothing becomes an empty string instead of throwing on ToString.
        Dim mnu As ToolStripMenuItem = sender
        ' Estrazione tag
        Dim strTag As String = If(mnu.Tag Is Nothing, String.Empty, mnu.Tag.ToString)
        SyncPericoliByRaccolta(strTag)

    End Sub

    Private Sub TabFiltroPer_SelectedTabChanged(ByVal sender As Object, ByVal e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFiltroPer.SelectedTabChanged
        ' Changing the pericoli filter tab reapplies the pericoli filter.
        ApplyFilterPericoli()

    End Sub

    ' Filtri cartelli
    Private Sub buFiltroRaccoltaCartelli_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles buFiltroRaccoltaCartelli.DropDownOpening
        ' Refreshes the cartelli raccolta summary each time its dropdown opens.
        SyncRiepilogoRaccolteCartelli()

    End Sub

    Private Sub mnuAllRaccolteCartelli_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAllRaccolteCartelli.Click
        Dim mnu As ToolStripMenuItem = sender
        ' Estrazione tag
        Dim strTag As String = If(mnu.Tag Is Nothing, String.Empty, mnu.Tag.ToString)
        ' Passes the clicked item's Tag, or an empty string when the Tag is Nothing, to the
        ' cartelli raccolta filter.
        SyncCartelliByRaccolta(strTag)

    End Sub

    Private Sub TabFiltroCar_SelectedTabChanged(ByVal sender As Object, ByVal e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFiltroCar.SelectedTabChanged
        ' Changing the cartelli filter tab reapplies the cartelli filter.
        ApplyFilterCartelli()

    End Sub

    ' Eventi relativi ai filtri immagine
    Private Sub tabFiltroPic_SelectedTabChanged(ByVal sender As Object, ByVal e As Framework.UI.Tabs.SelectedTabChangedEventArgs) Handles tabFiltroPic.SelectedTabChanged

        ' Refresh del filtro
        Me.grdImmagini.BindingSourceFilter = GetFilterImmagini()

    End Sub

    ' Gestione dell'evento VR come MasterContent
    Private Sub frmCurrentMasterContent_SelectedVRChanged(ByVal sender As Object, ByVal e As EventArgs(Of docFTASSchedaVRRow))
        ' Verifica delle form master
        If CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is IWinManagerReferenceSelection(Of docFTASSchedaVRRow) Then
            ' SelectedVR is read from the master only when the master implements
            ' IWinManagerReferenceSelection(Of docFTASSchedaVRRow). With no master, or another
            ' kind of master, SelectedVR keeps its previous value.
            With CType(CurrentMasterContent, IWinManagerReferenceSelection(Of docFTASSchedaVRRow))
                SelectedVR = .SelectedRow
            End With
        End If

    End Sub

    ''' <summary>
    ''' The handler is removed before it is added again, so ActiveDocumentChanged holds at most one
    ''' subscription from this window. RemoveHandler does nothing when the handler is not attached.
    ''' </summary>
    Private Sub frmCurrentMasterContent_DockStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        If CurrentMasterContent IsNot Nothing AndAlso CurrentMasterContent.DockPanel IsNot Nothing Then
            ' Rimozione dell'evento
            RemoveHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
            ' Active-document tracking is kept only while the master is docked as a Document; any
            ' other dock state leaves it unsubscribed.
            If CurrentMasterContent.DockState = DockState.Document Then
                AddHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows this window when the master becomes the active document of its panel and hides it
    ''' otherwise. Events from any other panel are ignored by the reference check.
    ''' </summary>
    Private Sub frmCurrentMasterContent_DockPanel_ActiveDocumentChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If CurrentMasterContent IsNot Nothing AndAlso Object.ReferenceEquals(sender, CurrentMasterContent.DockPanel) Then
                If Object.ReferenceEquals(CurrentMasterContent.DockPanel.ActiveDocument, CurrentMasterContent) Then
                    ' Visualizza il form collegato
                    If Not Me.Visible Then Me.Show()
                Else
                    ' Nasconde il form collegato
                    If Me.Visible Then
                        Me.Hide()
                        ' Besides hiding the form, the dock state is set to Hidden so the docking
                        ' layout also treats the pane as hidden.
                        Me.DockState = DockState.Hidden
                    End If
                End If
            End If

        Catch exGeneric As Exception
            ' Errors are only logged, so a failing show or hide never propagates back into the
            ' dock panel's event.
            Framework.App.BaseApp.Current.GlobalLogger.Append(exGeneric)
        End Try

    End Sub

    ''' <summary>
    ''' Runs when the master closes. It disposes the six grids and swaps the FormClosing handler so
    ''' the final Close really closes. The hiding handler would cancel a close whose reason is
    ''' UserClosing; the plain handler only detaches the master's events.
    ''' </summary>
    Private Sub frmCurrentMasterContent_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            grdPericoliRaccolte.Dispose()
            grdPericoliSelezione.Dispose()
            grdCartelliRaccolte.Dispose()
            grdCartelliSelezione.Dispose()
            grdRequisiti.Dispose()
            grdImmagini.Dispose()

            ' Rimozione dell'evento
            RemoveHandler Me.FormClosing, AddressOf frmToolVREditing_FormClosing_UserClosing
            AddHandler Me.FormClosing, AddressOf frmToolVREditing_FormClosing

        Catch exGeneric As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(exGeneric)

        Finally
            ' Finally ensures Close and Dispose run even when disposing a grid or swapping
            ' handlers throws.
            Me.Close()
            Me.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' A user close is cancelled and the form is only hidden. The master's DockStateChanged and
    ''' ActiveDocumentChanged handlers are detached, so the window stops following the master until
    ''' it becomes visible again.
    ''' </summary>
    Private Sub frmToolVREditing_FormClosing_UserClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        If e.CloseReason = CloseReason.UserClosing Then
            ' Annullamento della chiusura
            e.Cancel = True
            ' Nascondo il form
            Me.Hide()
            ' Deregistrazione degli eventi del master content
            If CurrentMasterContent IsNot Nothing Then
                RemoveHandler CurrentMasterContent.DockStateChanged, AddressOf frmCurrentMasterContent_DockStateChanged
                If CurrentMasterContent.DockPanel IsNot Nothing Then
                    RemoveHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If
            End If
        Else
            ' Every other close reason takes the normal path, which detaches all handlers from the
            ' master.
            frmToolVREditing_FormClosing(sender, e)
        End If

    End Sub

    Private Sub frmToolVREditing_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Detaches this window from the master so a closed form receives no further master events.
        RemoveHandlerFromMasterContent()

    End Sub

    ''' <summary>
    ''' DockStateChanged is removed and then added again only when the form becomes visible. This
    ''' keeps a single subscription while shown and none while hidden; ActiveDocumentChanged is not
    ''' touched here.
    ''' </summary>
    Private Sub frmToolVREditing_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Eventuale registrazione dell'evento
        If CurrentMasterContent IsNot Nothing Then
            ' Rimozione dell'evento
            RemoveHandler CurrentMasterContent.DockStateChanged, AddressOf frmCurrentMasterContent_DockStateChanged
            If Me.Visible Then
                AddHandler CurrentMasterContent.DockStateChanged, AddressOf frmCurrentMasterContent_DockStateChanged
            End If
        End If

    End Sub

    ''' <summary>
    ''' The width is recorded only while the bar is expanded. A resize ending while collapsed cannot
    ''' overwrite the width to restore with the collapsed value of 40.
    ''' </summary>
    Private Sub frmToolVREditing_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        If Not barSelection.Collapsed Then
            ' Memorizzazione della width
            iBeforeWD = Width
        End If

    End Sub

    ''' <summary>
    ''' Maps the active band to a tab index: band0 gives 5, band1 to band5 give 0 to 4, and any
    ''' other band gives -1. For example, activating band3 sets SelectedTab to 2.
    ''' </summary>
    Private Sub barSelection_ActiveBandChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Verifica della banda attiva
        If barSelection.ActiveBand Is band0 Then
            SelectedTab = 5
        ElseIf barSelection.ActiveBand Is band1 Then
            SelectedTab = 0
        ElseIf barSelection.ActiveBand Is band2 Then
            SelectedTab = 1
        ElseIf barSelection.ActiveBand Is band3 Then
            SelectedTab = 2
        ElseIf barSelection.ActiveBand Is band4 Then
            SelectedTab = 3
        ElseIf barSelection.ActiveBand Is band5 Then
            SelectedTab = 4
        Else
            SelectedTab = -1
        End If

    End Sub

    Private Sub T1_PaneActivated(ByVal sender As Jallavik.Framework.UI.PropertyTree.PropertyTree, ByVal psea As Jallavik.Framework.UI.PropertyTree.PaneSelectionEventArgs) Handles T1.PaneActivated
        ' Refreshes the pane node that has just become active.
        OnRefreshPaneNode(psea.NewPaneNode)

    End Sub

    ''' <summary>
    ''' Resize fires for every size change, so the code acts only when Collapsed differs from
    ''' boBeforeCollapsed. A collapse saves the current width and shrinks the form to 40; an expand
    ''' restores the saved width. For example, a width of 320 becomes 40 and later returns to 320.
    ''' </summary>
    Private Sub barSelection_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles barSelection.Resize
        If barSelection.Collapsed <> boBeforeCollapsed Then
            If barSelection.Collapsed Then
                ' Memorizzazione della width
                iBeforeWD = Width
                ' Riduzione dimensione colonna
                Width = 40
                boBeforeCollapsed = True
            Else
                ' Ripristino della width
                Width = iBeforeWD
                boBeforeCollapsed = False
            End If
        End If

    End Sub

    Private Sub grdRequisiti_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdRequisiti.SelectedIndexChanged
        Dim drView As DataRow

        ' Pulizia del Rich Text
        Try
            ' Only a DataRowView selection is handled. With no selection, or another object type,
            ' the rich text box is left as it was.
            If grdRequisiti.SelectedObject IsNot Nothing AndAlso TypeOf grdRequisiti.SelectedObject Is DataRowView Then
                drView = CType(grdRequisiti.SelectedObject, DataRowView).Row

                ' The DS column holds RTF markup. A null or empty value clears the box, because
                ' assigning an empty string to Rtf would not be valid RTF.
                Dim strValue As String = If(drView.IsNull("DS"), String.Empty, drView.Item("DS").ToString)

                If Not String.IsNullOrEmpty(strValue) Then
                    ' Costruisco il frame Rich text
                    rtfText.Rtf = strValue
                Else
                    rtfText.Text = String.Empty
                End If
            End If
        Catch exGeneric As Exception
            ' Disabilito il frame rich text
            rtfText.Text = String.Empty

            ' Invalid RTF makes the Rtf setter throw. The box is then cleared and the error
            ' logged, so the selection change itself does not fail.
            Framework.App.BaseApp.Current.GlobalLogger.Append(exGeneric)
        End Try

    End Sub

    ''' <summary>
    ''' With no selected picture, all three links are disabled. With a selection, delete is always
    ''' enabled, while properties and save also need a loaded VR.
    ''' </summary>
    Private Sub grdImmagini_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grdImmagini.SelectedIndexChanged
        ' Assegnazione proprietà
        If grdImmagini.SelectedIndex < 0 Then
            labDelPicture.Enabled = False
            labProPicture.Enabled = False
            labSavePicture.Enabled = False
        Else
            labDelPicture.Enabled = True
            labProPicture.Enabled = SelectedVR IsNot Nothing
            labSavePicture.Enabled = SelectedVR IsNot Nothing
        End If

    End Sub

    ''' <summary>
    ''' Runs the master's "PictureAdd" command with a CancelEventArgs that starts uncancelled. The
    ''' pictures grid is refreshed unless the command sets Cancel. Nothing happens when there is no
    ''' master, the master lacks IWinManagerReferenceWindow or the command is not registered.
    ''' </summary>
    Private Sub labAddPicture_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labAddPicture.LinkClicked
        Dim myCancel As CancelEventArgs
        Dim evt As EventHandler(Of EventArgs)

        If CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is IWinManagerReferenceWindow Then
            evt = CType(CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("PictureAdd")
            If evt IsNot Nothing Then
                myCancel = New CancelEventArgs
                myCancel.Cancel = False
                evt(sender, myCancel)
                If Not myCancel.Cancel Then
                    ' Refresh della grid della selezione
                    proRefreshDataVRPictures()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Guid.Empty from SelectedGUID means no picture row is selected, so the command is not run.
    ''' </summary>
    Private Sub labProPicture_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labProPicture.LinkClicked
        Dim guID As Guid
        Dim myCancel As CancelEventArgs(Of Guid)
        Dim evt As EventHandler(Of EventArgs)

        ' Estrazione del guid della riga selezionata
        guID = grdImmagini.SelectedGUID

        ' Verifica del guid
        If guID <> Guid.Empty AndAlso CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is IWinManagerReferenceWindow Then
            evt = CType(CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("PicturePro")
            If evt IsNot Nothing Then
                myCancel = New CancelEventArgs(Of Guid)(guID)
                myCancel.Cancel = False

                ' Verificare Proprietari
                evt(If(tabFiltroPic.SelectedTab Is P1Pic, SelectedVR, Nothing), myCancel)
                If Not myCancel.Cancel Then
                    ' Refresh della grid dei proprietari
                    proRefreshDataVRPictures()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deleting needs confirmation. iRes starts as No, so if the event cannot be generated, or the
    ''' answer is not Yes, the "PictureDel" command is never called.
    ''' </summary>
    Private Sub labDelPicture_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labDelPicture.LinkClicked
        Dim guID As Guid
        Dim iRes As enMsgBoxResult = enMsgBoxResult.No
        Dim myCancel As CancelEventArgs(Of Guid)
        Dim evt As EventHandler(Of EventArgs)

        ' Estrazione del guid della riga selezionata
        guID = grdImmagini.SelectedGUID

        ' Verifica del guid
        If guID <> Guid.Empty Then
            ' Visualizzazione msg
            If Framework.App.BaseApp.Current.EventMan.Generate(12073) Then
                ' Display
                iRes = Framework.App.BaseApp.Current.EventMan.Display
            End If
            ' Verifico se ok
            If iRes = enMsgBoxResult.Yes AndAlso CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is IWinManagerReferenceWindow Then
                evt = CType(CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("PictureDel")
                If evt IsNot Nothing Then
                    myCancel = New CancelEventArgs(Of Guid)(guID)
                    myCancel.Cancel = False

                    ' Verificare Proprietari
                    evt(sender, myCancel)
                    If Not myCancel.Cancel Then
                        ' Refresh della grid dei proprietari
                        proRefreshDataVRPictures()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the selected picture's guid to the master's "PictureSave" command; no refresh follows
    ''' because only a save is requested.
    ''' </summary>
    Private Sub labSavePicture_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labSavePicture.LinkClicked
        Dim guID As Guid
        Dim myArgs As EventArgs(Of Guid)
        Dim evt As EventHandler(Of EventArgs)

        ' Estrazione del guid della riga selezionata
        guID = grdImmagini.SelectedGUID

        ' Verifica del guid
        If guID <> Guid.Empty AndAlso CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is IWinManagerReferenceWindow Then
            evt = CType(CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("PictureSave")
            If evt IsNot Nothing Then
                myArgs = New EventArgs(Of Guid)(guID)

                ' Salvataggio della foto
                evt(sender, myArgs)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Calls the same "PictureSave" command as the single save, but with Guid.Empty in place of a
    ''' row guid.
    ''' </summary>
    Private Sub labSaveAllPictures_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labSaveAllPictures.LinkClicked
        Dim myArgs As EventArgs(Of Guid)
        Dim evt As EventHandler(Of EventArgs)

        If CurrentMasterContent IsNot Nothing AndAlso TypeOf CurrentMasterContent Is IWinManagerReferenceWindow Then
            evt = CType(CurrentMasterContent, IWinManagerReferenceWindow).CommandDelegate("PictureSave")
            If evt IsNot Nothing Then
                myArgs = New EventArgs(Of Guid)(Guid.Empty)

                ' Salvataggio della foto
                evt(sender, myArgs)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the preference in the current user's configuration under a fixed key: TrueString when
    ''' checked and an empty string when unchecked.
    ''' </summary>
    Private Sub cheDisablePicture_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cheDisablePicture.CheckedChanged
        If cheDisablePicture.Checked Then
            clUtente.CurrentUser.Configurazione("CEM468.docFTASSchedaVR.Immagini.NascondiAllegati") = Boolean.TrueString
        Else
            clUtente.CurrentUser.Configurazione("CEM468.docFTASSchedaVR.Immagini.NascondiAllegati") = String.Empty
        End If

    End Sub

    ''' <summary>
    ''' Opens the help topic that the help provider assigns to labInfo, within the provider's help
    ''' namespace.
    ''' </summary>
    Private Sub labInfo_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles labInfo.LinkClicked
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(CType(labInfo, Control)))

    End Sub

    ''' <summary>
    ''' Opens the application help file at the topic carried in e.Value.
    ''' </summary>
    Private Sub uSR_ShowHelp(ByVal sender As Object, ByVal e As EventArgs(Of String))
        Help.ShowHelp(Me, BaseApp.Current.HelpFile, e.Value)

    End Sub

    ''' <summary>
    ''' Converts the initial and final risk estimates from the CALVIVAN form to the ISO form. Each
    ''' non-empty estimate is parsed, converted and shown old against new, with "\par" replaced by
    ''' spaces. It is written back only if the user answers Yes. The two estimates are handled
    ''' independently, so refusing the first still offers the second.
    ''' </summary>
    Private Sub labConverti_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labConverti.LinkClicked
        Dim strOld As String = String.Empty
        Dim strNew As String = String.Empty
        Dim boNeedRefresh As Boolean = False
        Dim strRiskOld As String = If(SelectedVR.IsStimaRischioInizialeNull, String.Empty, SelectedVR.StimaRischioIniziale.Trim)
        Dim strRiskNew As String = If(SelectedVR.IsStimaRischioFinaleNull, String.Empty, SelectedVR.StimaRischioFinale.Trim)
        Dim clCALVIVAN As clCALVIVANStimaParser
        Dim clISO As clISOStimaParser

        ' Verifica del risk iniziale
        If Not String.IsNullOrEmpty(strRiskOld) Then
            ' Risk iniziale CALVIVAN
            clCALVIVAN = New clCALVIVANStimaParser(strRiskOld)
            ' Risk iniziale ISO
            clISO = New clISOStimaParser

            ' Recupero delle stringhe
            strOld = Replace(clCALVIVAN.ToString, "\par", " ")

            ' Conversione
            If clISO.ConvertFromCALVIVAN(clCALVIVAN) Then
                ' Recupero delle stringhe
                strNew = Replace(clISO.ToString, "\par", " ")

                ' The message carries the old and new text, and the new value is written only on a
                ' Yes answer. A failed conversion or a failed Generate skips this estimate without
                ' asking.
                If Framework.App.BaseApp.Current.EventMan.Generate(13213, strOld, strNew) Then
                    If Framework.App.BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                        ' Aggiorno il contenuto del risk iniziale
                        SelectedVR.StimaRischioIniziale = clISO.Source
                        ' Editing speciale
                        OnSpecialEditing(enASFieldTypes.StimaRischio1)
                        ' Refresh necessario
                        boNeedRefresh = True
                    End If
                End If
            End If
        End If

        ' Verifica del risk finale
        If Not String.IsNullOrEmpty(strRiskNew) Then
            ' Risk finale CALVIVAN
            clCALVIVAN = New clCALVIVANStimaParser(strRiskNew)
            ' Risk finale ISO
            clISO = New clISOStimaParser

            ' Recupero delle stringhe
            strOld = Replace(clCALVIVAN.ToString, "\par", " ")

            ' Conversione
            If clISO.ConvertFromCALVIVAN(clCALVIVAN) Then
                ' Recupero delle stringhe
                strNew = Replace(clISO.ToString, "\par", " ")

                ' Same confirmation for the final estimate. On Yes, the ISO Source replaces
                ' StimaRischioFinale and the StimaRischio2 special editing runs.
                If Framework.App.BaseApp.Current.EventMan.Generate(13215, strOld, strNew) Then
                    If Framework.App.BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                        ' Aggiorno il contenuto del risk finale
                        SelectedVR.StimaRischioFinale = clISO.Source
                        ' Editing speciale
                        OnSpecialEditing(enASFieldTypes.StimaRischio2)
                        ' Refresh necessario
                        boNeedRefresh = True
                    End If
                End If
            End If
        End If

        ' Verifica finale
        If boNeedRefresh Then
            ' Refresh necessario
            OnRefreshPaneNode()
        End If

    End Sub

    ''' <summary>
    ''' Edits the global conditions list in a modal dialog. The starting string is captured before
    ''' the dialog opens so a change can be detected.
    ''' </summary>
    Private Sub labEditConds_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labEditConds.LinkClicked
        Dim frm As frmToolConds
        Dim dr As DialogResult
        Dim strOld As String
        Dim strNew As String

        frm = New frmToolConds
        ' Lista conduzione globale
        frm.Source = lisCondGlobal

        ' Ottengo la stringa iniziale
        strOld = frm.SourceString

        ' Visualizzazione della form
        dr = frm.ShowDialog()

        ' Verifica del codice
        If dr = Windows.Forms.DialogResult.OK Then
            ' A save is attempted only when the dialog returns OK and the string has changed, and
            ' the refresh runs only if proSaveCondList reports success.
            strNew = frm.SourceString
            If (strNew <> strOld) AndAlso proSaveCondList(strNew) Then
                ' Refresh del Pane node: the conditions pane is marked stale so it is rebuilt
                IsPaneRefreshed(P0.PaneNode) = False
                OnRefreshPaneNode()
            End If
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        frm.Dispose()

    End Sub

#End Region

End Class
