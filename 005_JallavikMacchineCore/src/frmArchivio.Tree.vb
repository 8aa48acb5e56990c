' Hosts a docked tree of archive or normative nodes and keeps it in sync with selection, theme and
' user configuration. The constructor resets the form's state, and the extra setup builds the tree
' model and tooltip provider, choosing model handlers by archive type. Tree event handlers paint
' selection in theme colours, size the columns and open nodes on click, double-click or keyboard
' navigation. The EnsureVisibleInTree overloads pick the archive or normative search. Each search
' records the node it finds in nNodeTarget, which the same call then selects, scrolls to and
' optionally opens. The properties expose the data set and names the data factory consumer reads.
Imports Jallavik.Framework
Imports Jallavik.Framework.DataSources
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.Events
Imports Jallavik.Framework.UI.EasyRender

Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Functions.DesignByContract.Preconditions
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Models
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports System.Diagnostics.Contracts

Partial Public Class frmArchivio
    Inherits Framework.UI.DockingSuite.Docking.DockContent
    Implements Framework.UI.Menu.ISupportContextMenuClickAndOpening
    Implements Framework.UI.Menu.ISupportsEdit
    Implements IWinManagerHelper
    Implements Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer

#Region "Enums"

    ''' <summary>
    ''' Stored as a Byte. Normativa switches the model's loading handlers and the lookup path to the
    ''' normative variants, and every other value takes the archive path. The value's name is also
    ''' the resource key for the window title.
    ''' </summary>
    Public Enum enArchiveType As Byte
        Tutti = 0
        Archivio = 1
        Normativa = 2
    End Enum

#End Region

#Region "Fields"

#End Region

#Region "Construction"

    ''' <summary>
    ''' Fields are reset before InitializeComponent. The extra initialization, commands and font fix
    ''' run only outside design mode, so none of it runs inside the designer.
    ''' </summary>
    Public Sub New(ByVal byArchiveTypeNEW As enArchiveType)

        ' Stored first because the later initialization branches on the archive type and builds
        ' the title from it.
        Me.byArchiveType = byArchiveTypeNEW

        Me.dsConsumerDataSource = New cemfuDataSet

        ' Left as Nothing so InitializeMoreComponent, which only builds a model when none exists,
        ' creates one.
        Me.model = Nothing

        Me.sOggettoTarget = String.Empty

        Me.gGUIDTarget = Guid.Empty
        Me.nNodeTarget = Nothing

        Me.il16 = Nothing
        Me.il32 = Nothing
        Me.nSelectedNode = Nothing

        Me.nDragOverNode = Nothing
        Me.nDragOverNodeLastCheck = Nothing
        Me.timDragOverTimer = Nothing

        ' Default capabilities: copy, delete and properties are enabled, cut is not.
        Me.boCanCopy = True
        Me.boCanCut = False
        Me.boCanDelete = True
        Me.boCanShowProperties = True
        Me.boForceUpdate = False

        Me.lisGroupNameScopes = Nothing

        Me.InitializeComponent()

        If Not Framework.App.BaseApp.DesignMode Then

            Me.InitializeMoreComponent()

            Me.InitializeCommands()
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)

        End If

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Detaches the configuration-change handler so the shared current-user object no longer calls
    ''' into this form once it closes.
    ''' </summary>
    Private Sub frmArchivio_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        RemoveHandler clUtente.CurrentUser.ChangingConfiguration, AddressOf CurrentUser_ChangingConfiguration

    End Sub
    ''' <summary>
    ''' Applies only when a theme manager exists. Both active and inactive selection get the cached
    ''' theme brush, but only active selection also switches the text to the form's foreground
    ''' colour.
    ''' </summary>
    Private Sub tvStruttura_DrawControl(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles tvStruttura.DrawControl

        If Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then

            If (e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active) Or (e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Inactive) Then

                If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Then

                    e.BackgroundBrush = Me.priDrawSelectionBrush()
                    e.TextColor = Me.ForeColor

                Else

                    e.BackgroundBrush = Me.priDrawSelectionBrush()

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Cache for priDrawSelectionBrush, so painting does not allocate a brush for every node.
    ''' </summary>
    Private brDrawSelection As SolidBrush = Nothing
    ''' <summary>
    ''' Reuses the cached brush while the theme's selected colour is unchanged. When the colour
    ''' differs, the old brush is disposed and a new one is built, so a theme switch takes effect on
    ''' the next paint.
    ''' </summary>
    Private Function priDrawSelectionBrush() As SolidBrush

        Dim clrTheme As Color = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected)
        If Me.brDrawSelection Is Nothing OrElse Me.brDrawSelection.Color <> clrTheme Then
            If Me.brDrawSelection IsNot Nothing Then Me.brDrawSelection.Dispose()
            Me.brDrawSelection = New SolidBrush(clrTheme)
        End If
        Return Me.brDrawSelection

    End Function
    ''' <summary>
    ''' Pairs with the BeginUpdate in the Expanding handler; the two calls must stay balanced or
    ''' redrawing stays suspended.
    ''' </summary>
    Private Sub tvStruttura_Expanded(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeViewAdvEventArgs) Handles tvStruttura.Expanded

        Me.tvStruttura.EndUpdate()

    End Sub
    ''' <summary>
    ''' Suspends redrawing while the node expands, so its children appear in one repaint.
    ''' </summary>
    Private Sub tvStruttura_Expanding(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeViewAdvEventArgs) Handles tvStruttura.Expanding

        Me.tvStruttura.BeginUpdate()

    End Sub
    ''' <summary>
    ''' Opens a node only when its Tag is a BaseNode; rows without one are ignored.
    ''' </summary>
    Private Sub tvStruttura_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs) Handles tvStruttura.NodeMouseDoubleClick

        If e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode Then

            Me.proOpenNode(CType(e.Node.Tag, BaseNode), e.Node)

        End If

    End Sub
    ''' <summary>
    ''' A right click shows the tree context menu at the click point. A left click opens the node
    ''' only if it is already the selected one; clicking a different node only changes the
    ''' selection, which the SelectionChanged handler tracks.
    ''' </summary>
    Private Sub tvStruttura_NodeMouseClick(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs) Handles tvStruttura.NodeMouseClick

        If e.Node IsNot Nothing AndAlso e.Node.Tag IsNot Nothing AndAlso TypeOf e.Node.Tag Is BaseNode Then

            If e.Button = MouseButtons.Right Then

                Me.ContextMenuTree.Show(Me.tvStruttura, New Point(e.X, e.Y))

            ElseIf e.Node Is Me.tvStruttura.SelectedNode Then

                Me.proOpenNode(CType(e.Node.Tag, BaseNode), e.Node)

            End If

        End If

    End Sub
    ''' <summary>
    ''' The parameterless proOpenNode is used here because the keys have already moved the
    ''' selection; other keys do nothing.
    ''' </summary>
    Private Sub tvStruttura_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvStruttura.KeyUp

        If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.PageUp OrElse e.KeyCode = Keys.PageDown Then

            Me.proOpenNode()

        End If

    End Sub
    ''' <summary>
    ''' Reserves 10 pixels for the scrollbar, then gives the second column 30% and the first 90% of
    ''' the rest, each raised to its minimum width. Example: client width 410 gives nWidth 400, so
    ''' the second column gets 120 and the first 360.
    ''' </summary>
    Private Sub tvStruttura_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvStruttura.Resize

        If tvStruttura.UseColumns Then

            Dim nWidth As Integer = tvStruttura.ClientRectangle.Width - 10 'scrollbar

            Dim v As Integer = CInt(nWidth * 30 / 100)

            If v < colSecond.MinColumnWidth Then v = colSecond.MinColumnWidth

            colSecond.Width = v

            v = CInt(nWidth * 90 / 100)

            If v < colFirst.MinColumnWidth Then v = colFirst.MinColumnWidth

            colFirst.Width = v

        End If

    End Sub
    ''' <summary>
    ''' Fills the full row band, from the horizontal offset across the whole client width, in the
    ''' theme's selected colour for both active and inactive selection. The brush is created per row
    ''' and disposed by Using.
    ''' </summary>
    Private Sub tvStruttura_RowDraw(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeViewRowDrawEventArgs) Handles tvStruttura.RowDraw

        If Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then

            If (e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active) Or (e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Inactive) Then

                Dim nRec As Rectangle = New Rectangle(tvStruttura.OffsetX, e.RowRect.Y, tvStruttura.ClientRectangle.Width, e.RowRect.Height)

                If e.Context.DrawSelection = Aga.Controls.Tree.DrawSelectionMode.Active Then

                    Using x = New SolidBrush(Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected))

                        e.Graphics.FillRectangle(x, nRec)

                    End Using

                Else

                    Using x = New SolidBrush(Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.Selected))

                        e.Graphics.FillRectangle(x, nRec)

                    End Using

                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Mirrors the tree selection into SelectedNode; rows without a BaseNode Tag clear it, so
    ''' DataMemberTable then returns an empty string.
    ''' </summary>
    Private Sub tvStruttura_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvStruttura.SelectionChanged

        If tvStruttura.SelectedNode IsNot Nothing AndAlso tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf tvStruttura.SelectedNode.Tag Is UI.Tree.BaseNode Then

            Me.SelectedNode = tvStruttura.SelectedNode.Tag

        Else

            Me.SelectedNode = Nothing

        End If

    End Sub
    ''' <summary>
    ''' Secondary data text is drawn in a fixed grey when no theme manager exists, otherwise in the
    ''' theme's secondary text colour.
    ''' </summary>
    Private Sub colMoreData_DrawText(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles colMoreData.DrawText

        If Framework.App.BaseApp.Current.ThemeMan Is Nothing Then

            e.TextColor = System.Drawing.Color.FromArgb(160, 160, 160)

        Else

            e.TextColor = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.TextSecondary)

        End If

    End Sub
    ''' <summary>
    ''' Nodes whose user operation is Deny are drawn in the disabled colour, or a fixed grey without
    ''' a theme.
    ''' </summary>
    Private Sub colText_DrawText(ByVal sender As Object, ByVal e As Aga.Controls.Tree.NodeControls.DrawEventArgs) Handles colText.DrawText

        If (e.Node IsNot Nothing) AndAlso (e.Node.Tag IsNot Nothing) AndAlso (TypeOf e.Node.Tag Is BaseNode) Then

            If CType(e.Node.Tag, BaseNode).UserAllowedOperation = BaseNode.UserAllowedOperationEnum.Deny Then

                If Framework.App.BaseApp.Current.ThemeMan Is Nothing Then

                    e.TextColor = System.Drawing.Color.FromArgb(160, 160, 160)

                Else

                    e.TextColor = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.TextDisabled)

                End If

            End If

            ' '&' bugfix
            If e.Text.Contains("&") Then

                ' Each '&' is doubled so it is drawn literally rather than taken as a mnemonic
                ' prefix, for example "R&D" becomes "R&&D".
                e.Text = e.Text.Replace("&", "&&")

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reacts only to the tip verbosity key, applying the new value to the live tooltip provider;
    ''' CByte throws if the value cannot convert to a Byte.
    ''' </summary>
    Public Sub CurrentUser_ChangingConfiguration(ByVal sender As clUtente, ByVal e As ChangingConfigurationCancelEventArgs)

        If e.Key = "CEM48D.View.TipVerbosity" Then

            tipProvider.TipVerbosity = CByte(e.NewValue)

        End If

    End Sub

    ''' <summary>
    ''' Returns True only if every step succeeds. Any exception is logged and yields False, leaving
    ''' the later steps undone. Layout is suspended for the whole setup and always resumed in
    ''' Finally. The model and tooltip provider are created only when still missing.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean

        InitializeMoreComponent = False

        Me.SuspendLayout()

        Try

            ' The enum name, such as "Normativa", is the resource key for the window and tab
            ' titles.
            Me.Text = Framework.App.BaseApp.GetString(Me.ArchiveType.ToString)
            Me.TabText = Me.Text

            Me.colFirst.Header = Framework.App.BaseApp.GetString("Nome")
            Me.colSecond.Header = Framework.App.BaseApp.GetString("Dati")

            Me.colStateIco.ImageList = Me.SmallImageList

            Me.HideOnClose = True

            Me.tvStruttura.DisplayDraggingNodes = True
            Me.tvStruttura.AllowDrop = True
            Me.tvStruttura.DragDropMarkColor = Framework.App.BaseApp.Current.ThemeMan.ApplicationColor(ApplicationUIElement.TextBase)
            Me.tvStruttura.DragDropMarkWidth = 3

            ' Drag handlers are wired here rather than with Handles, so they attach only outside
            ' design mode.
            AddHandler Me.tvStruttura.ItemDrag, AddressOf tvStruttura_ItemDrag

            AddHandler Me.tvStruttura.DragOver, AddressOf tvStruttura_DragOver
            AddHandler Me.tvStruttura.DragDrop, AddressOf tvStruttura_DragDrop
            AddHandler Me.tvStruttura.DragLeave, AddressOf tvStruttura_DragLeave

            If Me.model Is Nothing Then

                ' The model's root group is "Societa", which DataMemberTable maps to the "Azienda"
                ' table.
                Me.model = New BaseTreeModel("Societa")

                If Me.ArchiveType = enArchiveType.Normativa Then

                    ' Normative rows fall back to the "CI" column for identity when their GUID is
                    ' empty. Only the normative loader is attached, while the archive path also
                    ' handles data syncing.
                    Me.model.AlternativeIdentityStringColumnNameIfGUIDIsEmpty = "CI"

                    AddHandler Me.model.DataLoading, AddressOf model_DataLoading_Normativa

                Else

                    AddHandler Me.model.DataLoading, AddressOf model_DataLoading_Archivio
                    AddHandler Me.model.DataSyncing, AddressOf model_DataSyncing_Archivio

                End If

            End If

            If Me.tipProvider Is Nothing Then

                Dim sTipVerbosity As String = clUtente.CurrentUser.Configurazione("CEM48D.View.TipVerbosity")

                Me.tipProvider = New clToolTipProvider(Me.ConsumerDataSource)
                AddHandler Me.tipProvider.LoadingBlob, AddressOf tipProvider_LoadingBlob

                Me.tvStruttura.DefaultToolTipInstance = Me.tipProvider.GetToolTipInstance
                Me.tvStruttura.DefaultToolTipProvider = Me.tipProvider

                ' The stored verbosity applies only if it is numeric and within 0 to 3. For
                ' example, "2" sets 2, while "5" or text leaves the provider's own default.
                If IsNumeric(sTipVerbosity) Then

                    Dim nVerbosity As Integer = CType(sTipVerbosity, Integer)

                    If nVerbosity >= 0 AndAlso nVerbosity <= 3 Then

                        Me.tipProvider.TipVerbosity = CType(nVerbosity, Byte)

                    End If

                End If

            End If

            InitializeMoreComponent = True

        Catch ex As Exception

            InitializeMoreComponent = False
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Try

    End Function
    ''' <summary>
    ''' Accepts only a TreeNodeAdv belonging to this tree. It selects the node unless it is already
    ''' selected, scrolls it into view and returns True; anything else returns False.
    ''' </summary>
    Public Function EnsureVisibleInTree(ByVal nObject As Object) As Boolean Implements IWinManagerHelper.EnsureVisibleInTree

        EnsureVisibleInTree = False

        If nObject IsNot Nothing AndAlso TypeOf nObject Is Aga.Controls.Tree.TreeNodeAdv Then

            Dim nObj As Aga.Controls.Tree.TreeNodeAdv = CType(nObject, Aga.Controls.Tree.TreeNodeAdv)

            If nObj.Tree Is Me.tvStruttura Then

                If Me.tvStruttura.SelectedNode IsNot nObj Then Me.tvStruttura.SelectedNode = nObj

                Me.tvStruttura.EnsureVisible(nObj)

                EnsureVisibleInTree = True

            End If

        End If

    End Function
    ''' <summary>
    ''' Dispatches by archive type. The expand flag is passed only to the archive search, so
    ''' normative nodes are never expanded here.
    ''' </summary>
    Public Function EnsureVisibleInTree(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal boEventi As Boolean, ByVal boEspandi As Boolean) As Boolean Implements IWinManagerHelper.EnsureVisibleInTree

        If Not Me.ArchiveType = enArchiveType.Normativa Then

            Return Me.EnsureVisibleInTreeArchivio(sOggetto, gGUID, boEventi, boEspandi)

        Else

            Return Me.EnsureVisibleInTreeNormativa(sOggetto, gGUID, boEventi)

        End If

    End Function
    ''' <summary>
    ''' Returns False at once for "Norma" objects. Otherwise it tries three stages: the already
    ''' selected node, then proFindNode after processing the model's root children, then a
    ''' database-driven walk down the tree. Whatever the last two leave in nNodeTarget is selected,
    ''' scrolled to, optionally expanded and, if boEventi is set, opened. The return value reflects
    ''' only the first two stages.
    ''' </summary>
    Public Function EnsureVisibleInTreeArchivio(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal boEventi As Boolean, ByVal boEspandi As Boolean) As Boolean

        EnsureVisibleInTreeArchivio = False

        If Not sOggetto = "Norma" Then

            If Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode AndAlso (CType(Me.tvStruttura.SelectedNode.Tag, BaseNode).GUID = gGUID) Then

                Me.tvStruttura.EnsureVisible(Me.tvStruttura.SelectedNode)
                EnsureVisibleInTreeArchivio = True

                ' No search runs for the node already selected, so a target left by an earlier
                ' call must not be selected or opened below.
                Me.nNodeTarget = Nothing

            End If

            If Not EnsureVisibleInTreeArchivio Then

                ' Cleared before searching so only a node found by this call can be selected
                ' below.
                Me.nNodeTarget = Nothing

                Me.model.ProcessChildren(Aga.Controls.Tree.TreePath.Empty)

                EnsureVisibleInTreeArchivio = proFindNode(sOggetto, gGUID)

            End If

            If Not EnsureVisibleInTreeArchivio Then

                ' The path is pushed deepest-first and popped from the company down, so each pop
                ' names a child of the node reached by the previous one.
                Dim lisGUIDs As Stack(Of Guid) = New Stack(Of Guid)

                Dim n As Guid = Guid.Empty

                Dim nRow As cemfuDataSet.FTRelazioniViewRow = Nothing

                ' "Azienda" runs no query, so the row checks below see the table as earlier fills
                ' left it.
                Select Case sOggetto

                    Case "Azienda"

                    Case "Progetto"

                        Using ad = New cemfuDataSetTableAdapters.FTRelazioniViewTableAdapter

                            ad.FillByProgettoGUID(Me.dsConsumerDataSource.FTRelazioniView, gGUID)

                        End Using

                    Case "Macchina"

                        Using ad = New cemfuDataSetTableAdapters.FTRelazioniViewTableAdapter

                            ad.FillByMacchinaGUID(Me.dsConsumerDataSource.FTRelazioniView, gGUID)

                        End Using

                    Case Else

                        Using ad = New cemfuDataSetTableAdapters.FTRelazioniViewTableAdapter

                            ad.FillByDocGUID(Me.dsConsumerDataSource.FTRelazioniView, gGUID)

                        End Using

                End Select

                ' With exactly one relation row that has a machine, the machine's rows are
                ' reloaded. Its ancestors are then picked by nested-set containment and sorted by
                ' NodoSX descending. Example: rows (4,5), (2,9), (1,10) for a target at 4..5 are
                ' pushed in that order, so popping yields 1, 2, then 4. rowss(0) is the innermost
                ' row and supplies the company/project/line/machine GUIDs.
                If Me.dsConsumerDataSource.FTRelazioniView.Rows.Count = 1 Then

                    If Not CType(Me.dsConsumerDataSource.FTRelazioniView.Rows(0), cemfuDataSet.FTRelazioniViewRow).IsGUIDMacchinaNull Then

                        Dim nGUIDMacchina As Guid = CType(Me.dsConsumerDataSource.FTRelazioniView.Rows(0), cemfuDataSet.FTRelazioniViewRow).GUIDMacchina
                        Dim nNodoMacchinaSX As Integer = CType(Me.dsConsumerDataSource.FTRelazioniView.Rows(0), cemfuDataSet.FTRelazioniViewRow).NodoSX
                        Dim nNodoMacchinaDX As Integer = CType(Me.dsConsumerDataSource.FTRelazioniView.Rows(0), cemfuDataSet.FTRelazioniViewRow).NodoDX

                        Using ad = New cemfuDataSetTableAdapters.FTRelazioniViewTableAdapter

                            ad.FillByMacchinaGUID(Me.dsConsumerDataSource.FTRelazioniView, nGUIDMacchina)

                        End Using

                        Dim rowss() As cemfuDataSet.FTRelazioniViewRow = CType(Me.dsConsumerDataSource.FTRelazioniView.Select(String.Format(" NodoSX <= {0} AND NodoDX >= {1} ", nNodoMacchinaSX, nNodoMacchinaDX), " NodoSX DESC "), cemfuDataSet.FTRelazioniViewRow())

                        For Each nRowP As cemfuDataSet.FTRelazioniViewRow In rowss

                            lisGUIDs.Push(nRowP.GUID)

                        Next

                        If rowss.Length > 0 Then nRow = rowss(0)

                    End If

                ElseIf Me.dsConsumerDataSource.FTRelazioniView.Rows.Count > 1 Then

                    ' With several rows the first is used, and no nested-set ancestors are added.
                    nRow = CType(Me.dsConsumerDataSource.FTRelazioniView.Rows(0), cemfuDataSet.FTRelazioniViewRow)

                End If

                If nRow IsNot Nothing Then

                    ' Pushed after the relation rows, so company, project, line and machine pop
                    ' before them. The line is pushed only when it differs from the machine.
                    n = nRow.GUIDAzienda

                    If Not nRow.IsGUIDMacchinaNull Then lisGUIDs.Push(nRow.GUIDMacchina)
                    If Not nRow.IsGUIDLineaNull Then

                        If Not nRow.GUIDLinea = nRow.GUIDMacchina Then

                            lisGUIDs.Push(nRow.GUIDLinea)
                            ' The line GUID goes on twice; a pop that finds no matching child
                            ' leaves nNode where it is, and the walk continues with the next GUID.
                            lisGUIDs.Push(nRow.GUIDLinea)

                        End If

                    End If
                    If Not nRow.IsGUIDProgettoNull Then lisGUIDs.Push(nRow.GUIDProgetto)

                    lisGUIDs.Push(nRow.GUIDAzienda)

                End If

                ' Walks from the root, matching each popped GUID against the current node's
                ' children by BaseNode GUID. Intermediate matches are expanded, and a match on the
                ' requested GUID becomes nNodeTarget without expanding here. An unmatched GUID is
                ' skipped without moving down.
                Dim nNode As Aga.Controls.Tree.TreeNodeAdv = Me.tvStruttura.Root
                Dim nNodeR As Aga.Controls.Tree.TreeNodeAdv

                While lisGUIDs.Count > 0

                    Dim gg As Guid = lisGUIDs.Pop
                    nNodeR = Nothing

                    For Each nChild As Aga.Controls.Tree.TreeNodeAdv In nNode.Children

                        If (nChild.Tag IsNot Nothing) AndAlso (TypeOf nChild.Tag Is Tree.BaseNode) AndAlso (CType(nChild.Tag, Tree.BaseNode).GUID = gg) Then

                            nNodeR = nChild
                            Exit For

                        End If

                    Next

                    If nNodeR IsNot Nothing Then

                        If Not gg = gGUID Then

                            nNodeR.Expand()

                        Else

                            ' Ecco il nodo da selezionare !
                            ' ------------------------------

                            nNodeTarget = nNodeR

                        End If

                        nNode = nNodeR

                    End If

                End While

            End If

            ' Selection errors are logged, and the Finally block still opens the current selection
            ' when boEventi is set.
            If Me.nNodeTarget IsNot Nothing Then

                Try

                    Me.tvStruttura.SelectedNode = Me.nNodeTarget
                    Me.tvStruttura.EnsureVisible(Me.nNodeTarget)

                    If boEspandi Then Me.nNodeTarget.Expand()

                Catch ex As Exception

                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

                Finally

                    If boEventi Then Me.proOpenNode()

                End Try

            End If

        End If

    End Function
    ''' <summary>
    ''' Handles only "Norma" objects, with the same first two stages as the archive search but no
    ''' database fallback. A found node is selected and scrolled to but never expanded; boEventi
    ''' still opens the selection even if selecting failed.
    ''' </summary>
    Public Function EnsureVisibleInTreeNormativa(ByVal sOggetto As String, ByVal gGUID As Guid, ByVal boEventi As Boolean) As Boolean

        EnsureVisibleInTreeNormativa = False

        If sOggetto = "Norma" Then

            If Me.tvStruttura.SelectedNode IsNot Nothing AndAlso Me.tvStruttura.SelectedNode.Tag IsNot Nothing AndAlso TypeOf Me.tvStruttura.SelectedNode.Tag Is BaseNode AndAlso (CType(Me.tvStruttura.SelectedNode.Tag, BaseNode).GUID = gGUID) Then

                Me.tvStruttura.EnsureVisible(Me.tvStruttura.SelectedNode)
                EnsureVisibleInTreeNormativa = True

                ' No search runs for the node already selected, so a target left by an earlier
                ' call must not be selected or opened below.
                Me.nNodeTarget = Nothing

            End If

            If Not EnsureVisibleInTreeNormativa Then

                Me.nNodeTarget = Nothing

                Me.model.ProcessChildren(Aga.Controls.Tree.TreePath.Empty)

                EnsureVisibleInTreeNormativa = proFindNode(sOggetto, gGUID)

            End If

            If Me.nNodeTarget IsNot Nothing Then

                Try

                    Me.tvStruttura.SelectedNode = Me.nNodeTarget
                    Me.tvStruttura.EnsureVisible(Me.nNodeTarget)

                Catch ex As Exception

                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

                Finally

                    If boEventi Then Me.proOpenNode()

                End Try

            End If

        End If

    End Function

#End Region

#Region "Properties"

    Public Overridable ReadOnly Property FactoryConfiguration As String Implements Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.FactoryConfiguration
        Get
            ' Fixed configuration name handed to the data factory consumer.
            Return "cemfu.sqlclient"
        End Get
    End Property
    Public Overridable ReadOnly Property DataMemberTable() As String Implements Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.DataMemberTable
        Get
            ' Derived from the currently selected node, so it is an empty string when nothing
            ' valid is selected.
            Return Me.DataMemberTable(Me.SelectedNode)
        End Get
    End Property
    ''' <summary>
    ''' Checks run in order: Nothing gives an empty string, and NodeOrderedFT gives
    ''' "FascicoloTecnico" whatever its group. The group "Societa", matched case-insensitively,
    ''' gives "Azienda", so "SOCIETA" maps there too. NodeNorma gives "Norma", and any other node
    ''' returns its group name unchanged.
    ''' </summary>
    Public Overridable ReadOnly Property DataMemberTable(ByVal nNode As Tree.BaseNode) As String
        Get

            If nNode Is Nothing Then

                Return String.Empty

            Else

                If TypeOf nNode Is Tree.Nodes.NodeOrderedFT Then

                    Return "FascicoloTecnico"

                Else

                    Select Case nNode.GroupName.ToLowerInvariant

                        Case "Societa".ToLowerInvariant

                            Return "Azienda"

                        Case Else

                            If TypeOf nNode Is Tree.Nodes.NodeNorma Then

                                Return "Norma"

                            Else

                                Return nNode.GroupName

                            End If

                    End Select

                End If

            End If

        End Get
    End Property
    Public Overridable ReadOnly Property FactoryDataPath As String Implements Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.FactoryDataPath
        Get
            ' The application's install directory, used as the data path.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property
    ''' <summary>
    ''' The same data set is filled by the archive fallback search and was handed to the tooltip
    ''' provider when it was created.
    ''' </summary>
    Public Property ConsumerDataSource As System.Data.DataSet Implements Jallavik.DataObjects.Library.Interfaces.IFactoryConsumer.ConsumerDataSource
        Get
            Return Me.dsConsumerDataSource
        End Get
        Protected Set(ByVal value As System.Data.DataSet)
            Me.dsConsumerDataSource = value
        End Set
    End Property

#End Region

End Class
