' Builds and localizes a dockable tool window for editing docFTASSchedaVRRow rows and binds it to
' a master document window. The constructor runs the designer setup and then
' InitializeMoreComponent, which translates captions, creates the four risk-estimation controls
' and orders the navigation bands. The constructor adds event handlers for those controls only
' after that step succeeds, because the controls are created there. AddHandlerToMasterContent
' attaches to a master that implements IWinManagerReferenceSelection(Of docFTASSchedaVRRow), reads
' its extra parameters, rebuilds the band set for the document type and subscribes to the master's
' dock, selection and close events. RemoveHandlerFromMasterContent removes those subscriptions
' again, and CurrentMasterContent is assigned only in the Finally blocks of these two methods, and
' only when they succeed.
Imports System.ComponentModel
Imports System.Text

Imports System.ComponentModel.Design

Imports dsi = Jallavik.Macchine.Datasets.cemfuDataSet

Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.WinManager

Partial Public Class frmToolVREditing
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent
    Implements Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerToolWindow

    ''' <summary>
    ''' Seeded with the form width at the end of InitializeMoreComponent.
    ''' </summary>
    Private iBeforeWD As Integer = 0
    ''' <summary>
    ''' Seeded with barSelection.Collapsed in InitializeMoreComponent, at the same time as
    ''' iBeforeWD.
    ''' </summary>
    Private boBeforeCollapsed As Boolean = False

    ''' <summary>
    ''' On every attach to a master whose Tipologia is not "CKL", this list is cleared and refilled
    ''' with the three localized defaults Normale, Manutenzione and Emergenza, before
    ''' proLoadCondList runs.
    ''' </summary>
    Private lisCondDefault As New List(Of String)
    Private lisCondVR As New List(Of String)
    Private lisCondGlobal As New List(Of String)
    Private lisCondSystemUser As New List(Of String)

    ''' <summary>
    ''' Created with the form, but InitializeMoreComponent is what places it in panRequisiti.Panel2,
    ''' docks it and makes it read-only.
    ''' </summary>
    Private rtfText As New Jallavik.Framework.UI.RTF.ExtendedRichTextBox

    ''' <summary>
    ''' Starts at -1, a value that no tab index takes.
    ''' </summary>
    Private iSelectedTab As Integer = -1

    Private sLocalizzazioneDocumento As String = String.Empty
    Private sTipologia As String = String.Empty

    Private sRaccoltaPericoli As String = String.Empty
    Private sRaccoltaPericoliPredefinita As String = String.Empty

    Private sRaccoltaCartelli As String = String.Empty
    Private sRaccoltaCartelliPredefinita As String = String.Empty

    Public Sub New()

        InitializeComponent()

        ' At design time only the designer-generated layout is built; fonts, theme, localization
        ' and handlers are all skipped.
        If Not BaseApp.DesignMode Then

            BaseApp.FixDefaultFont(Me.Controls)

            Me.TabText = Me.Text
            ' With HideOnClose False, closing the window closes the form instead of only hiding
            ' it.
            Me.HideOnClose = False

            ' The navigation bar takes the theme's layout style only when theming is enabled and
            ' the active ToolStrip renderer is an EasyRender; in every other case it keeps its
            ' designer style.
            If BaseApp.Current.ThemeMan IsNot Nothing AndAlso BaseApp.Current.ThemeMan.Enabled AndAlso _
               ToolStripManager.Renderer IsNot Nothing AndAlso TypeOf ToolStripManager.Renderer Is Jallavik.Framework.UI.EasyRender.EasyRender Then
                Me.barSelection.LayoutStyle = CType(ToolStripManager.Renderer, Jallavik.Framework.UI.EasyRender.EasyRender).NaviBarLayout
            End If

            ' uSR1, uISOSR1, uSR2 and uISOSR2 do not exist until InitializeMoreComponent creates
            ' them, so the handlers are added only after it returns True. If it fails, none of the
            ' handlers in this block is attached, including the grid, bar and closing handlers.
            If InitializeMoreComponent() Then
                AddHandler Me.lisConds.ItemCheck, AddressOf Me.lisConds_ItemCheck

                AddHandler Me.uSR1.ValueChanged, AddressOf Me.uSR_ValueChanged
                AddHandler Me.uSR1.ShowHelp, AddressOf Me.uSR_ShowHelp

                AddHandler Me.uISOSR1.ValueChanged, AddressOf Me.uISOSR_ValueChanged
                ' Both kinds of estimation control share uSR_ShowHelp, but only the ISO controls
                ' raise ShowEditor.
                AddHandler Me.uISOSR1.ShowHelp, AddressOf Me.uSR_ShowHelp
                AddHandler Me.uISOSR1.ShowEditor, AddressOf Me.uISOSR_ShowEditor

                ' The initial and final controls of the same kind share one ValueChanged handler.
                AddHandler Me.uSR2.ValueChanged, AddressOf Me.uSR_ValueChanged
                AddHandler Me.uSR2.ShowHelp, AddressOf Me.uSR_ShowHelp

                AddHandler Me.uISOSR2.ValueChanged, AddressOf Me.uISOSR_ValueChanged
                AddHandler Me.uISOSR2.ShowHelp, AddressOf Me.uSR_ShowHelp
                AddHandler Me.uISOSR2.ShowEditor, AddressOf Me.uISOSR_ShowEditor

                AddHandler Me.grdRequisiti.CheckStatePutting, AddressOf Me.grdRequisiti_CheckStatePutting

                AddHandler Me.barSelection.ActiveBandChanged, AddressOf Me.barSelection_ActiveBandChanged

                AddHandler Me.FormClosing, AddressOf Me.frmToolVREditing_FormClosing_UserClosing
            End If

        End If

    End Sub

#Region " I18n "

    ''' <summary>
    ''' Translates every caption through BaseApp.GetString, creates the risk-estimation controls,
    ''' sets up the read-only RTF viewer and sorts the bands. Returns True only if every step ran.
    ''' An exception is appended to GlobalLogger, leaves the remaining steps undone and makes the
    ''' method return False.
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean

        Dim boRes As Boolean = False

        ' Layout is suspended for the whole batch of caption and child-control changes and resumed
        ' once in Finally, even after an exception.
        Me.SuspendLayout()
        Try

            '---> CLUSTER CONDIZIONI
            Me.band0.Text = BaseApp.GetString("Condizioni operative")

            Me.P0.CaptionText = BaseApp.GetString("Seleziona le condizioni operative")
            Me.P0.Text = Me.P0.CaptionText

            Me.panCondOp.Caption = BaseApp.GetString("Operazioni")
            Me.panCondOp.Text = Me.panCondOp.Caption

            Me.labEditConds.Text = BaseApp.GetString("Modifica condizioni...")

            '---> CLUSTER PERICOLI
            Me.band1.Text = BaseApp.GetString("Pericoli")

            Me.P1.CaptionText = BaseApp.GetString("Seleziona i pericoli")
            Me.P1.Text = Me.P1.CaptionText

            Me.P0Per.Text = BaseApp.GetString("Tutti")
            Me.P0Per.ToolTipText = BaseApp.GetString("Mostra tutti i pericoli, gli eventi e le situazioni pericolose in vigore per la raccolta selezionata")

            Me.P1Per.Text = BaseApp.GetString("Pericoli")
            Me.P1Per.ToolTipText = BaseApp.GetString("Mostra tutti i pericoli in vigore")

            Me.P2Per.Text = BaseApp.GetString("Eventi pericolosi")
            Me.P2Per.ToolTipText = BaseApp.GetString("Mostra tutti gli eventi pericolosi in vigore")

            Me.P3Per.Text = BaseApp.GetString("Situazioni pericolose")
            Me.P3Per.ToolTipText = BaseApp.GetString("Mostra tutte le situazioni pericolose in vigore")

            Me.buFiltroRaccoltaPericoli.Text = BaseApp.GetString("Raccolta: tutte")
            Me.mnuAllRaccoltePericoli.Text = BaseApp.GetString("Tutte le raccolte")
            Me.grdPericoliRaccolte.EmptyListMsg = BaseApp.GetString("Nessun pericolo risponde ai criteri di filtro")

            ' Label captions get a trailing ":" and command captions a trailing "..." added after
            ' translation, so the lookup key stays the bare text.
            Me.labJunk02.Text = BaseApp.GetString("Pericoli selezionati") & ":"
            Me.grdPericoliSelezione.EmptyListMsg = BaseApp.GetString("Nessun pericolo selezionato")

            Me.panPericoliCommands.Caption = BaseApp.GetString("Operazioni")
            Me.panPericoliCommands.Text = Me.panPericoliCommands.Caption

            Me.labSelectPericolo.Text = BaseApp.GetString("Seleziona pericolo") & "..."
            Me.labUnSelectPericolo.Text = BaseApp.GetString("Rimuovi selezionato")

            Me.panPericoliSel.Caption = BaseApp.GetString("Pericoli selezionati")
            Me.panPericoliSel.Text = Me.panPericoliSel.Caption

            '---> CLUSTER SEGNALETICA
            Me.band2.Text = BaseApp.GetString("Segnaletica")

            Me.P2.CaptionText = BaseApp.GetString("Seleziona la segnaletica")
            Me.P2.Text = Me.P2.CaptionText

            Me.P0Car.Text = BaseApp.GetString("Tutti")
            Me.P0Car.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli in vigore per la raccolta selezionata")

            Me.P1Car.Text = BaseApp.GetString("Pericolo")
            Me.P1Car.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di pericolo in vigore")

            Me.P2Car.Text = BaseApp.GetString("Divieto")
            Me.P2Car.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di divieto in vigore")

            Me.P3Car.Text = BaseApp.GetString("Obbligo")
            Me.P3Car.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di obbligo in vigore")

            Me.P9Car.Text = BaseApp.GetString("Altri cartelli")
            Me.P9Car.ToolTipText = BaseApp.GetString("Mostra tutti i cartelli di altro tipo in vigore")

            Me.buFiltroRaccoltaCartelli.Text = BaseApp.GetString("Raccolta: tutte")
            Me.mnuAllRaccolteCartelli.Text = BaseApp.GetString("Tutte le raccolte")
            Me.grdCartelliRaccolte.EmptyListMsg = BaseApp.GetString("Nessun cartello risponde ai criteri di filtro")

            Me.labJunk01.Text = BaseApp.GetString("Cartelli selezionati") & ":"
            Me.grdCartelliSelezione.EmptyListMsg = BaseApp.GetString("Nessun cartello selezionato")

            Me.panCartelliCommands.Caption = BaseApp.GetString("Operazioni")
            Me.panCartelliCommands.Text = Me.panCartelliCommands.Caption

            Me.labSelectCartello.Text = BaseApp.GetString("Seleziona cartello") & "..."
            Me.labUnSelectCartello.Text = BaseApp.GetString("Rimuovi selezionato")

            Me.panCartelliSel.Caption = BaseApp.GetString("Cartelli selezionati")
            Me.panCartelliSel.Text = Me.panCartelliSel.Caption

            '---> CLUSTER STIMA DEL RISCHIO
            Me.band3.Text = BaseApp.GetString("Stima del rischio")

            Me.P3.CaptionText = BaseApp.GetString("Imposta la stima del rischio")
            Me.P3.Text = Me.P3.CaptionText

            ' The spaces pad the translated text on both sides inside the group caption.
            Me.panRischio1.Text = " " & BaseApp.GetString("Stima del rischio iniziale") & " "
            Me.panRischio2.Text = " " & BaseApp.GetString("Stima del rischio finale") & " "

            Me.panSR1.Caption = BaseApp.GetString("Iniziale")
            Me.panSR1.Text = Me.panSR1.Caption

            Me.panSR2.Caption = BaseApp.GetString("Finale")
            Me.panSR2.Text = Me.panSR2.Caption

            Me.panSRInfo.Caption = BaseApp.GetString("Avvertenza")
            Me.panSRInfo.Text = Me.panSRInfo.Caption

            '---> CLUSTER GESTIONE IMMAGINI
            Me.band4.Text = BaseApp.GetString("Gestione immagini")

            Me.P4.CaptionText = BaseApp.GetString("Gestione immagini allegate")
            Me.P4.Text = Me.P4.CaptionText

            Me.P0Pic.Text = BaseApp.GetString("Tutte")
            Me.P0Pic.ToolTipText = BaseApp.GetString("Mostra tutte le immagini di questo documento")

            Me.P1Pic.Text = BaseApp.GetString("Valutazione requisito corrente")
            Me.P1Pic.ToolTipText = BaseApp.GetString("Mostra tutte le immagini per la valutazione del requisito attualmente selezionata")

            Me.grdImmagini.EmptyListMsg = BaseApp.GetString("Nessuna immagine inserita")

            Me.panPicCommands.Caption = BaseApp.GetString("Operazioni")
            Me.panPicCommands.Text = Me.panPicCommands.Caption

            Me.labAddPicture.Text = BaseApp.GetString("Aggiungi immagine") & "..."
            Me.labProPicture.Text = BaseApp.GetString("Modifica didascalia") & "..."
            Me.labDelPicture.Text = BaseApp.GetString("Elimina selezionata")
            Me.labSavePicture.Text = BaseApp.GetString("Salva immagine") & "..."
            Me.labSaveAllPictures.Text = BaseApp.GetString("Scarica tutte le immagini")

            Me.cheDisablePicture.Text = BaseApp.GetString("Non stampare la sezione 'Immagini allegate' dei report")

            Me.panPictures.Caption = BaseApp.GetString("Immagini presenti")
            Me.panPictures.Text = Me.panPictures.Caption

            '---> CLUSTER SELEZIONE RES
            Me.band5.Text = BaseApp.GetString("Selezione RESS")

            Me.P5.CaptionText = BaseApp.GetString("Seleziona i RESS")
            Me.P5.Text = Me.P5.CaptionText

            Me.grdRequisiti.EmptyListMsg = BaseApp.GetString("Errore caricamento requisiti")

            Me.panRequisitiSel.Caption = BaseApp.GetString("RESS selezionati")
            Me.panRequisitiSel.Text = Me.panRequisitiSel.Caption

            Me.hlpProv.HelpNamespace = BaseApp.HelpFile

            ' The tab context menu is built from the shared "MAIN.DOCK" strip, with this window
            ' passed as owner.
            Me.TabPageContextMenuStrip = Jallavik.Framework.UI.Menu.clContextMenuManager.CreateStrip("MAIN.DOCK", Nothing, Me)

            '---> CREAZIONE CONTROLLI CONTENENDO UTENTE

            'ISO 14121-1
            Me.uSR1 = New Jallavik.Macchine.Forms.UI.ucStimaRischio
            ' All four estimation controls start hidden. Two share each risk panel, docked Fill in
            ' the same space: uSR1 and uISOSR1 in panRischio1, and uSR2 and uISOSR2 in
            ' panRischio2.
            Me.uSR1.Visible = False
            Me.uSR1.Parent = Me.panRischio1
            Me.uSR1.Dock = DockStyle.Fill

            'ISO 31000
            Me.uISOSR1 = New Jallavik.Macchine.Forms.UI.ucISOStimaRischio
            Me.uISOSR1.Visible = False
            Me.uISOSR1.Parent = Me.panRischio1
            Me.uISOSR1.Dock = DockStyle.Fill
            ' RischioFinale False marks the ISO control in the initial panel; uISOSR2 below gets
            ' True for the final panel.
            Me.uISOSR1.RischioFinale = False

            'ISO 14121-1
            Me.uSR2 = New Jallavik.Macchine.Forms.UI.ucStimaRischio
            Me.uSR2.Visible = False
            Me.uSR2.Parent = Me.panRischio2
            Me.uSR2.Dock = DockStyle.Fill

            'ISO 31000
            Me.uISOSR2 = New Jallavik.Macchine.Forms.UI.ucISOStimaRischio
            Me.uISOSR2.Visible = False
            Me.uISOSR2.Parent = Me.panRischio2
            Me.uISOSR2.Dock = DockStyle.Fill
            Me.uISOSR2.RischioFinale = True

            Me.grdImmagini.AllowWordWrap = True

            Me.grdRequisiti.AllowWordWrap = False

            ' The rich text box fills the second pane of the panRequisiti split and is read-only,
            ' so it only displays text.
            Me.panRequisiti.Panel2.Controls.Add(Me.rtfText)
            Me.rtfText.Dock = DockStyle.Fill

            Me.rtfText.BorderStyle = BorderStyle.None

            Me.rtfText.ReadOnly = True

            Me.T1.ShowTreeView = False

            ' Width and collapsed state are captured only after all setup above, so they reflect
            ' the finished layout.
            Me.iBeforeWD = Me.Width
            Me.boBeforeCollapsed = Me.barSelection.Collapsed

            ' These Order values put band5 third, after band1 and before band2, even though it is
            ' numbered last. Sort with NaviBandOrderComparer is what applies this order to
            ' barSelection.Bands.
            Me.band0.Order = 0
            Me.band1.Order = 1
            Me.band5.Order = 2
            Me.band2.Order = 3
            Me.band3.Order = 4
            Me.band4.Order = 5

            Me.barSelection.Bands.Sort(New Guifreaks.NavigationBar.NaviBandOrderComparer)

            boRes = True

        Catch ex As Exception
            ' Any failure above is logged and reported as False; the constructor then skips wiring
            ' the handlers.
            boRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try

        Return boRes

    End Function

#End Region


#Region "Gestione form esterni - IWinManagerToolWindow I/F - CurrentMasterContent"

    ''' <summary>
    ''' Attaches the tool window to a new master, or detaches from the current one when given
    ''' Nothing. Returns True only when the master implements IWinManagerReferenceSelection(Of
    ''' docFTASSchedaVRRow) and every step succeeds. A master of any other type yields False, and if
    ''' an older master was attached, the window is left with none.
    ''' </summary>
    Public Function AddHandlerToMasterContent(ByVal frmNewMasterContent As Jallavik.Framework.UI.DockingSuite.Docking.DockContent) As Boolean Implements Interfaces.IWinManagerToolWindow.AddHandlerToMasterContent

        Dim boRes As Boolean = False

        Try

            ' Example: passing Nothing while no master is attached returns False, because
            ' RemoveHandlerFromMasterContent reports False when it has nothing to detach.
            If frmNewMasterContent Is Nothing Then
                boRes = RemoveHandlerFromMasterContent()
            Else
                'Aggancio eventi visualizzazione e chiusura
                If CurrentMasterContent IsNot Nothing Then
                    ' RemoveHandlerFromMasterContent writes ExtraParameters(String.Empty) =
                    ' Nothing, so a copy of dicExtraParameters is taken first and put back
                    ' afterwards. The Factory, DataSource, LocalizzazioneDocumento and Tipologia
                    ' entries read below then come from that copy.
                    Dim dicSaved As Dictionary(Of String, Object) = If(Me.dicExtraParameters Is Nothing, Nothing, New Dictionary(Of String, Object)(Me.dicExtraParameters))
                    ' If detaching fails, CurrentMasterContent stays set, the check below is
                    ' skipped and the method returns False without touching the new master.
                    RemoveHandlerFromMasterContent()
                    Me.dicExtraParameters = dicSaved
                End If
                If CurrentMasterContent Is Nothing Then
                    If TypeOf frmNewMasterContent Is Interfaces.IWinManagerReferenceSelection(Of dsi.docFTASSchedaVRRow) Then
                        Dim selMasterContent As Interfaces.IWinManagerReferenceSelection(Of dsi.docFTASSchedaVRRow)
                        selMasterContent = frmNewMasterContent

                        ' ExtraParameters must already hold these four entries before the call.
                        ' Tipologia chooses the CKL branch or the full-editing branch below.
                        Me.Factory = ExtraParameters("Factory")
                        Me.DataSourceReference = ExtraParameters("DataSource")
                        Me.LocalizzazioneDocumento = ExtraParameters("LocalizzazioneDocumento")
                        Me.Tipologia = ExtraParameters("Tipologia")

                        ' rowSelectedVR starts as the master's current row; later changes arrive
                        ' through the SelectedRowChanged handler added further down.
                        Me.rowSelectedVR = selMasterContent.SelectedRow
                        ' Panes filled for the previous master are marked stale.
                        Me.IsPaneRefreshed(Nothing) = True

                        ' For a "CKL" document only the images band and the RESS band (band5)
                        ' stay on the bar. For every other type only band5 is removed. Setting
                        ' Parent to Nothing takes a band off barSelection; all bands are put
                        ' back and sorted first, so each attach starts from the full bar.
                        Me.band0.Parent = Me.barSelection
                        Me.band1.Parent = Me.barSelection
                        Me.band2.Parent = Me.barSelection
                        Me.band3.Parent = Me.barSelection
                        Me.band4.Parent = Me.barSelection
                        Me.band5.Parent = Me.barSelection
                        Me.barSelection.Bands.Sort(New Guifreaks.NavigationBar.NaviBandOrderComparer)

                        ' Exact, case-sensitive comparison: only the string "CKL" takes this
                        ' branch.
                        If Me.Tipologia = "CKL" Then

                            'Setting listview
                            Me.grdRequisiti.ColumnCheckVisible = True

                            ' The requirements grid shows a check column only, with no radio or
                            ' icon column.
                            Me.grdRequisiti.ColumnRadioVisible = False
                            Me.grdRequisiti.ColumnIconVisible = False

                            ' If the "REQUISITO.TOOL" layout fails to load, the grid is disabled
                            ' instead of being bound to the Requisito table and filtered.
                            If Me.grdRequisiti.LoadLayout("REQUISITO.TOOL") Then
                                Me.grdRequisiti.SetDataSource(Me.DataSourceReference, "Requisito")
                                Me.grdRequisiti.BindingSourceFilter = Me.GetFilterRequisiti
                                Me.grdRequisiti.Enabled = True
                            Else
                                Me.grdRequisiti.Enabled = False
                            End If

                            ' Result for a CKL document: only band4 and band5 remain. For any
                            ' other type the else branch removes band5, leaving band0 to band4.
                            Me.band0.Parent = Nothing
                            Me.band1.Parent = Nothing
                            Me.band2.Parent = Nothing
                            Me.band3.Parent = Nothing

                        Else

                            'Bonifico elementi combo condizioni operative
                            Me.lisCondDefault.Clear()
                            ' The Clear just above keeps repeated attaches from duplicating these
                            ' three entries.
                            Me.lisCondDefault.AddRange(New String() {BaseApp.GetString("Normale"), BaseApp.GetString("Manutenzione"), _
                                                                                                BaseApp.GetString("Emergenza")})

                            ' proLoadCondList runs only after the default conditions are in place.
                            Call Me.proLoadCondList()

                            'Setting listview
                            Me.grdPericoliRaccolte.View = View.Tile
                            Me.grdPericoliRaccolte.HideSelection = True
                            Me.grdPericoliRaccolte.MultiSelect = True
                            Me.grdPericoliRaccolte.IsSimpleDragSource = True
                            Me.grdPericoliRaccolte.IsSimpleDropSink = True
                            ' The catalog grids (Raccolte) read DataSourceInternal and the
                            ' selection grids read DataSourceReference. All four are both drag
                            ' sources and drop sinks and start with the same " GUID IS NULL "
                            ' filter string.
                            Me.grdPericoliRaccolte.Init(Me.DataSourceInternal, "norPericolo", " GUID IS NULL ")

                            'Setting listview
                            Me.grdPericoliSelezione.View = View.Tile
                            Me.grdPericoliSelezione.HideSelection = True
                            Me.grdPericoliSelezione.MultiSelect = True
                            Me.grdPericoliSelezione.IsSimpleDragSource = True
                            Me.grdPericoliSelezione.IsSimpleDropSink = True
                            Me.grdPericoliSelezione.Init(Me.DataSourceReference, "norPericolo", " GUID IS NULL ")
                            ' The group-title converter is hooked only when column 1 exists after
                            ' Init.
                            If Me.grdPericoliSelezione.AllColumns(1) IsNot Nothing Then
                                Me.grdPericoliSelezione.AllColumns(1).GroupKeyToTitleConverter = _
                                        AddressOf Me.grdPericoliSelezione_GroupKeyToTitleConverter
                            End If

                            'Setting listview
                            Me.grdCartelliRaccolte.View = View.Tile
                            Me.grdCartelliRaccolte.HideSelection = True
                            Me.grdCartelliRaccolte.MultiSelect = True
                            Me.grdCartelliRaccolte.IsSimpleDragSource = True
                            Me.grdCartelliRaccolte.IsSimpleDropSink = True
                            Me.grdCartelliRaccolte.Init(Me.DataSourceInternal, "norCartello", " GUID IS NULL ")

                            'Setting listview
                            Me.grdCartelliSelezione.View = View.Tile
                            Me.grdCartelliSelezione.HideSelection = True
                            Me.grdCartelliSelezione.MultiSelect = True
                            Me.grdCartelliSelezione.IsSimpleDragSource = True
                            Me.grdCartelliSelezione.IsSimpleDropSink = True
                            Me.grdCartelliSelezione.Init(Me.DataSourceReference, "norCartello", " GUID IS NULL ")
                            If Me.grdCartelliSelezione.AllColumns(1) IsNot Nothing Then
                                Me.grdCartelliSelezione.AllColumns(1).GroupKeyToTitleConverter = _
                                        AddressOf Me.grdCartelliSelezione_GroupKeyToTitleConverter
                            End If

                            ' Non-CKL documents lose only the RESS band.
                            Me.band5.Parent = Nothing

                        End If

                        ' The images grid is set up for every document type, after either branch.
                        Me.grdImmagini.OwnerDraw = True
                        Me.grdImmagini.ColumnCheckVisible = True

                        Me.grdImmagini.ColumnRadioVisible = False
                        Me.grdImmagini.ColumnIconVisible = False

                        Me.grdImmagini.RowHeight = 128

                        ' Binding, filter, the ascending DS sort and both renderers are applied
                        ' only when the "ALLEGATO.MAN" layout loads. Unlike grdRequisiti, the grid
                        ' is not disabled when loading fails.
                        If Me.grdImmagini.LoadLayout("ALLEGATO.MAN") Then
                            Me.grdImmagini.SetDataSource(Me.DataSourceReference, "fraBLOB")
                            Me.grdImmagini.BindingSourceFilter = Me.GetFilterImmagini
                            Me.grdImmagini.BindingSourceInstance.Sort = " DS ASC "

                            'Set custom rendered for DescrizioneDocumento and Tipologia column
                            Me.grdImmagini.AllColumns(1).Renderer = New Jallavik.Macchine.Forms.UI.Grids.clRequisitiRenderer
                            ' Column 2 gets a renderer built with the "DS" argument, while column
                            ' 1 uses the parameterless constructor.
                            Me.grdImmagini.AllColumns(2).Renderer = New Jallavik.Macchine.Forms.UI.Grids.clRequisitiRenderer("DS")

                        End If

                        'Impostazione sezione "Immagini allegate"
                        If String.IsNullOrEmpty(Jallavik.Framework.Users.clUtente.CurrentUser.Configurazione("CEM468.docFTASSchedaVR.Immagini.NascondiAllegati")) Then
                            ' Any non-empty configuration value checks the box; only a missing or
                            ' empty value leaves it unchecked.
                            Me.cheDisablePicture.Checked = False
                        Else
                            Me.cheDisablePicture.Checked = True
                        End If

                        'Handle for form state
                        AddHandler frmNewMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                        ' DockStateChanged is subscribed in every case. ActiveDocumentChanged is
                        ' subscribed only when the master is docked as a document and already has
                        ' a DockPanel.
                        If frmNewMasterContent.DockState = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Document Then
                            If frmNewMasterContent.DockPanel IsNot Nothing Then
                                AddHandler frmNewMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                            End If
                        End If

                        'Handling lista requisiti
                        AddHandler selMasterContent.SelectedRowChanged, AddressOf Me.frmCurrentMasterContent_SelectedVRChanged

                        'Handling to ending process
                        AddHandler frmNewMasterContent.FormClosed, AddressOf Me.frmCurrentMasterContent_FormClosed

                        ' Success here is what lets Finally record frmNewMasterContent as
                        ' CurrentMasterContent.
                        boRes = True
                    End If
                End If
            End If
        Catch ex As Exception
            boRes = False
            ' Errors are reported through EventMan rather than the logger used in
            ' InitializeMoreComponent. boRes is then False, so the new master is not recorded.
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If boRes Then
                ' CurrentMasterContent changes only on success, so a failed attach never replaces
                ' the recorded master.
                CurrentMasterContent = frmNewMasterContent
            End If
        End Try

        Return boRes

    End Function

    'Field Riferimento
    Public Property CurrentMasterContent As Jallavik.Framework.UI.DockingSuite.Docking.DockContent Implements Interfaces.IWinManagerToolWindow.CurrentMasterContent
        Get
            ' Backed by the field frmCurrentMasterContent.
            Return frmCurrentMasterContent
        End Get
        Protected Set(ByVal value As Jallavik.Framework.UI.DockingSuite.Docking.DockContent)
            ' The setter is protected; the Finally blocks of the attach and detach methods are
            ' what assign it.
            frmCurrentMasterContent = value
        End Set
    End Property

    ''' <summary>
    ''' Detaches from the current master: clears the extra parameters and removes the dock, close
    ''' and selection handlers. Returns False when no master is attached or when an exception
    ''' occurs, and clears CurrentMasterContent only on success.
    ''' </summary>
    Public Function RemoveHandlerFromMasterContent() As Boolean Implements Interfaces.IWinManagerToolWindow.RemoveHandlerFromMasterContent

        Dim boRes As Boolean = False

        Try
            If CurrentMasterContent IsNot Nothing Then
                ' Runs before any handler is removed. AddHandlerToMasterContent saves and restores
                ' dicExtraParameters around this call when switching masters.
                Me.ExtraParameters(String.Empty) = Nothing

                'Removing handler for form state
                RemoveHandler CurrentMasterContent.DockStateChanged, AddressOf Me.frmCurrentMasterContent_DockStateChanged
                ' Removed whenever a DockPanel exists, whatever the dock state. For a standard
                ' event, RemoveHandler with a delegate that was never added does nothing.
                If CurrentMasterContent.DockPanel IsNot Nothing Then
                    RemoveHandler CurrentMasterContent.DockPanel.ActiveDocumentChanged, AddressOf Me.frmCurrentMasterContent_DockPanel_ActiveDocumentChanged
                End If

                'Removing handler for form closed
                RemoveHandler CurrentMasterContent.FormClosed, AddressOf Me.frmCurrentMasterContent_FormClosed

                ' Only masters of this interface received the SelectedRowChanged handler, so only
                ' they have it removed.
                If TypeOf CurrentMasterContent Is Interfaces.IWinManagerReferenceSelection(Of dsi.docFTASSchedaVRRow) Then
                    Dim selMasterContent As Interfaces.IWinManagerReferenceSelection(Of dsi.docFTASSchedaVRRow)
                    selMasterContent = CurrentMasterContent

                    'Removing handler
                    RemoveHandler selMasterContent.SelectedRowChanged, AddressOf Me.frmCurrentMasterContent_SelectedVRChanged
                End If

                ' Reached only when a master was attached and every handler removal ran without an
                ' exception.
                boRes = True
            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.EventMan.Generate(ex)
        Finally
            If boRes Then
                ' Cleared only on success, so a failed detach leaves the old master recorded;
                ' AddHandlerToMasterContent then refuses the new one.
                CurrentMasterContent = Nothing
            End If
        End Try

        Return boRes

    End Function

#End Region


End Class
