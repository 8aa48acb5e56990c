' Edits collections (Raccolta rows) of section templates for a technical file. A combo picks a
' collection, a TreeView shows that collection's FascicoloTecnico rows as a hierarchy, and a
' detail pane edits the selected row's code, title and description. priGetDS turns rows into nodes
' by rebuilding the nesting from the NodoSX/NodoDX nested-set numbers, and priSetDS writes nodes
' back by renumbering the whole tree. priSetDS must run before the tree is cleared for another
' collection and before every save. Tree edits touch only nodes and set IsTreeModi, while text
' edits go straight to the selected row through priEditDocument. Form and structure-bar commands
' share one dispatcher, and a report hook filters records by GUID.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Macchine.App
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.ucDBTreeView
Imports Jallavik.Framework.UI.Enums
Imports System.Text
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Reports

Namespace Documents
<CALVIVANWindow("FascicoloTecnico.Raccolta.doc", False)> _
Partial Public Class frmDocFT2Raccolta
   Inherits frmDoc
   Implements ISupportsEdit

#Region "Fields, interfaces & Properties"
#Region "Ricerca capitoli: Private properties"
   ' | Lookup dei capitoli
   Private frmFTModelli As frmToolFT

#End Region

   ' | Autorizzazione minima richiesta
   Private cAutMin As clAutorizzazioneUtente

   ' | Formato dati per gli appunti
   Private Const CLIPFORMATDOCS As String = "CEM48C.FascicoloTecnicoRows"

   ' | Le bar standard ed extra del frmDoc
   Private cMainSplitExtender As clSplitContainerExtender = Nothing
   ''' <summary>
   ''' Structure editing bar. priViewDocument enables or disables its commands for the selected
   ''' document, and barStruttura_RefreshingCommand checks its Tool menu items.
   ''' </summary>
   Private barStruttura As barGenericTreeStructureEditToolStrip = Nothing
   Private barCollection As ToolStrip = Nothing

   ' | ucComboBox specifici per le raccolte
   Private comCollection As ucComboBox = Nothing
   ''' <summary>
   ''' Binds the combo to the Raccolta table. Init creates it only when the collection combo was
   ''' found, and it is reset after a collection is added so the combo lists the new row.
   ''' </summary>
   Private bsRiepilogoRaccolte As BindingSource

   ''' <summary>
   ''' Il riferimento al TreeView.
   ''' </summary>
   ''' <remarks></remarks>
   Private tvStruttura As TreeView = Nothing

   ''' <summary>
   ''' La bar contenente il codice e titolo.
   ''' </summary>
   ''' <remarks></remarks>
   Private barTitolo As ToolStrip = Nothing
   ''' <summary>
   ''' Found by priInitializeCommands among the TITOLO.BAR items under the name txtCI. It is
   ''' editable only for CAP documents outside system collections.
   ''' </summary>
   Private txtCodice As ToolStripTextBox = Nothing
   ''' <summary>
   ''' Found among the TITOLO.BAR items under the name txtTitolo. It is read-only whenever
   ''' EnableControls is False or the collection is a system one.
   ''' </summary>
   Private txtTitolo As ToolStripTextBox = Nothing
   ''' <summary>
   ''' Description editor. It becomes the detail panel's content only while a document is selected,
   ''' and its Tag DS is the column name that txt_TextChanged passes to priEditDocument.
   ''' </summary>
   Private txtDS As TextBox

   ''' <summary>
   ''' Backing value of EnableControls. Clearing it forces the code and title boxes read-only, but
   ''' setting it back does not undo that; priViewDocument sets ReadOnly per document.
   ''' </summary>
   Private boEnableControls As Boolean = True

   ' | Record specifici selezionati
   Private rowSelectedCollection As RaccoltaRow = Nothing
   ''' <summary>
   ''' Row behind the selected tree node. tvStruttura_AfterSelect creates it on demand when the node
   ''' has no row yet.
   ''' </summary>
   Private rowSelectedDocument As FascicoloTecnicoRow = Nothing
   ''' <summary>
   ''' SYS flag of the selected collection, set in priViewCollection. IsSelectedSystem reports it
   ''' only while both a collection and a document are selected.
   ''' </summary>
   Private boIsSelectedSystem As Boolean = True

   ''' <summary>
   ''' True while the tree differs from the rows. Node edits set it, and priGetDS and priSetDS clear
   ''' it after they bring tree and rows into line.
   ''' </summary>
   Private boIsTreeModi As Boolean = False

   ''' <summary>
   ''' Project and company GUIDs, filled through the ExtraParameters keys GUIDP and GUIDP_AZIENDA.
   ''' The authorisation code keys per-GUID values on them.
   ''' </summary>
   Private gGUIDP_Progetto As Guid = Guid.Empty
   Private gGUIDP_Azienda As Guid = Guid.Empty

#End Region

#Region "Costruttore e inizializzazione"

   ''' <summary>
   ''' Runtime setup is skipped in the designer. InitializeMoreComponent must run before
   ''' priInitializeCommands, because the latter attaches handlers to barStruttura and fills
   ''' barTitolo and barCollection.
   ''' </summary>
   Public Sub New()

      InitializeComponent()

      ' Sets the z-order for docking. The control with the highest index is laid out first, so
      ' barMenu and barMain take their edges before panMain gets the space that is left.
      Me.Controls.SetChildIndex(panMain, 0)
      Me.Controls.SetChildIndex(barMain, 1)
      Me.Controls.SetChildIndex(barMenu, 2)

      If Not BaseApp.DesignMode Then
         BaseApp.FixDefaultFont(Me.Controls)
         InitializeMoreComponent()
         priInitializeCommands()
      End If

   End Sub

   ''' <summary>
   ''' Builds the controls missing from the designer file and places them in the split extender
   ''' around panMain. Any exception is logged, and layout still resumes in Finally.
   ''' </summary>
   Private Sub InitializeMoreComponent()

      Me.SuspendLayout()

      Try

         ' | Bar della struttura
         barStruttura = New barGenericTreeStructureEditToolStrip()
         ' Shows the Tool and Edit drop-downs. Their items come from the FT.TOOL and FT.MOD.TREE
         ' menu layouts.
         barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Tool) = True
         barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Edit) = True
         barStruttura.AddMenuLayout = "FT.MOD.TREE"
         barStruttura.ToolMenuLayout = "FT.TOOL"

         ' | Bar delle raccolte
         barCollection = New ToolStrip()
         ' Collection bar is fixed: no overflow, merge, reorder or drop, so the collection combo
         ' stays in view.
         barCollection.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
         barCollection.Name = "barCollection"
         barCollection.AllowDrop = False
         barCollection.AllowItemReorder = False
         barCollection.AllowMerge = False
         barCollection.AutoSize = True
         barCollection.CanOverflow = False
         barCollection.Enabled = True
         barCollection.GripStyle = ToolStripGripStyle.Visible
         barCollection.RenderMode = ToolStripRenderMode.ManagerRenderMode
         barCollection.Stretch = False
         barCollection.TabStop = False
         barCollection.Text = "Raccolta"
         barCollection.Visible = True

         ' | Albero della struttura
         tvStruttura = New TreeView()
         ' HideSelection False keeps the selected node highlighted while focus is in the detail
         ' text boxes.
         tvStruttura.BorderStyle = BorderStyle.None
         tvStruttura.HideSelection = False
         tvStruttura.ItemHeight = 18
         tvStruttura.Name = "tvStruttura"
         tvStruttura.ImageList = absIconManager.Current.Library(enIconSize.Size16x16)
         ' Selecting a node loads its row, or creates one, and shows it in the detail panel.
         AddHandler tvStruttura.AfterSelect, AddressOf tvStruttura_AfterSelect

         ' | Bar del titolo
         barTitolo = New ToolStrip()
         barTitolo.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
         barTitolo.Name = "barTitolo"

         ' | Descrizione
         txtDS = New TextBox()
         ' The Tag DS is read by txt_TextChanged as the column name, and MaxLength 255 bounds what
         ' is typed into DS.
         txtDS.Name = "txtDS"
         txtDS.BorderStyle = BorderStyle.None
         txtDS.Multiline = True
         txtDS.MaxLength = 255
         txtDS.ScrollBars = ScrollBars.Vertical
         txtDS.Tag = "DS"

         ' | Pannelli
         cMainSplitExtender = New clSplitContainerExtender(panMain)
         ' The detail panel shows an empty message until priViewDocument puts txtDS into it.
         cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
         cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna selezione")
         cMainSplitExtender.DetailPanel.EmptyMessagePicture = Nothing
         ' The main panel holds both bars above the tree, and the detail panel holds the title bar
         ' with the code and title boxes.
         cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(barCollection)
         cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(barStruttura)
         cMainSplitExtender.MainPanel.InnerControl = tvStruttura
         cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(barTitolo)

      Catch ex As Exception

         BaseApp.Current.GlobalLogger.Append(ex)

      Finally

         Me.ResumeLayout(False)
         Me.PerformLayout()

      End Try

   End Sub

#End Region

#Region "Delegates Events -> Commands"

#Region "Raccolte"

   ''' <remarks></remarks>
   Protected Overridable Function OnExecuteAddCollectionCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

      ' Creates a collection and switches to it. e.Value, when given, is the collection type;
      ' otherwise FT0 is used. The method returns False and cancels the command only when an
      ' exception is logged.
      Dim boRet As Boolean = True

      Try

         Dim rowRaccolta As RaccoltaRow = Nothing

         If e.Value Is Nothing Then
            rowRaccolta = priNewCollection()
         Else
            rowRaccolta = priNewCollection(e.Value.ToString())
         End If

         If rowRaccolta IsNot Nothing Then

            ' Writes the current tree into its rows while SelectedCollection still names the old
            ' collection. Switching clears the tree and rebuilds it from rows, so unsaved tree
            ' edits would otherwise be lost.
            priSetDS()

            SelectedCollection = rowRaccolta
            ' Refreshes the combo list so the new Raccolta row appears in it.
            bsRiepilogoRaccolte.ResetBindings(False)

         End If

      Catch ex As Exception

         boRet = False
         e.Cancel = True
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boRet

   End Function

   ''' <remarks></remarks>
   Protected Overridable Function OnExecuteChangeCollectionCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

      Dim boRet As Boolean = True

      Try

         ' Selection changes raised before the data is loaded are ignored, so binding the combo
         ' during loading does not rebuild the tree.
         If Not isSync Then Exit Try

         ' e.Value is the combo's bound item. Anything that is not a Raccolta DataRowView clears
         ' the selection and empties the tree.
         If e.Value IsNot Nothing AndAlso TypeOf e.Value Is DataRowView Then

            Dim row As DataRow = CType(e.Value, DataRowView).Row

            If TypeOf row Is RaccoltaRow Then
               ' Saves the tree of the collection being left before SelectedCollection rebuilds
               ' the tree from the new collection's rows.
               priSetDS()
               SelectedCollection = CType(row, RaccoltaRow)
            Else
               SelectedCollection = Nothing
            End If

         Else
            SelectedCollection = Nothing
         End If

      Catch ex As Exception

         boRet = False
         e.Cancel = True
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boRet

   End Function

#End Region

   ''' <remarks></remarks>
   Protected Overridable Function OnExecuteAddDocumentoCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

      Dim boRet As Boolean = False

      Try

         ' Adds one USR node. e.Value is the position flag set chosen in the bar (Before, After,
         ' Nest or Top).
         AggiungiNodo(1, False, e.Value)
         boRet = True

      Catch ex As Exception

         boRet = False
         e.Cancel = True
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boRet

   End Function

   ''' <remarks></remarks>
   Protected Overridable Function OnExecuteAddCapitoloCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

      Dim boRet As Boolean = False

      Try

         ' Same as adding a document, except that the new node is a CAP section.
         AggiungiNodo(1, True, e.Value)
         boRet = True

      Catch ex As Exception

         boRet = False
         e.Cancel = True
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boRet

   End Function

   ''' <remarks></remarks>
   Protected Overridable Function OnExecuteToolCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

      Dim boChanged As Boolean = False

      Try

         ' HID toggles the document's Stato. Any other tool value, such as CAP or USR, is written
         ' into the document's Tipo.
         If e.Value = "HID" Then

            ' | Caso particolare: toccare lo "STATO" del documento
            ' | ATTENZIONE: Se l'utente e' testardo e prova a cliccare sull'icona quando la funzione e' disabilitata
            '                l'evento viene sollevato ugualmente (la mouse down e' ignorata da un disabled control, ma
            '                il click di tastiera invece e' gestito e viene valutato il contenuto del command.
            If SelectedDocument IsNot Nothing Then
               ' A null Stato counts as CRE. If Stato already equals the clicked value it goes
               ' back to CRE, otherwise it takes that value. Example: Stato HID and value HID give
               ' CRE; a null Stato and value HID give HID.
               Dim sType As String = If(SelectedDocument.IsStatoNull(), "CRE", SelectedDocument.Stato)
               If sType = e.Value Then
                  sType = "CRE"
               Else
                  sType = e.Value
               End If
               boChanged = priEditDocument(SelectedDocument, "Stato", sType)
            End If

         Else
            ' With no document selected, priEditDocument returns False, so nothing is refreshed.
            boChanged = priEditDocument(SelectedDocument, "Tipo", e.Value)
         End If

         ' Copies the changed row back onto the selected node's label, icon and style.
         If boChanged Then priRefreshSelectedNode()

      Catch ex As Exception

         boChanged = False
         e.Cancel = True
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boChanged

   End Function

   ''' <remarks></remarks>
   Protected Overridable Function OnExecuteMoveTreeNodeCommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

      Dim boChanged As Boolean = False

      Try

         ' e.Value carries a flag set. After chooses forward over backward, and Nest moves a whole
         ' branch instead of one step; SpostaNodo reads them in that order.
         Dim ispos As enGenericTreeStructureEditCommandTypes = e.Value
         ' | Usa flags
         SpostaNodo(CType(tvStruttura.SelectedNode, clNodoFT), ispos.HasFlag(enGenericTreeStructureEditCommandTypes.After), ispos.HasFlag(enGenericTreeStructureEditCommandTypes.Nest))
         boChanged = True

      Catch ex As Exception

         boChanged = False
         e.Cancel = True
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boChanged

   End Function

#Region "barStruttura Dropdown Openings"

   Private Sub frmDocFT2Raccolta_DropDownOpeningUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

      ' Managed marks an event already handled, since the same command can arrive through both the
      ' form and barStruttura.
      If e.Managed Then Return
      e.Managed = True

      Select Case e.Name
         Case "buResourceNew"
      End Select

   End Sub

#End Region


   Private Sub frmDocFT2Raccolta_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

      ' Single entry point for the UI commands of the form and of barStruttura. Names are matched
      ' by prefix, so every name starting with a given prefix reaches the same handler.
      If e.Managed Then Return

      e.Managed = True
      Dim boRet As Boolean = True

      If e.Name.StartsWith("mnuAddUSR") Then
         boRet = OnExecuteAddDocumentoCommand(sender, e)
      ElseIf e.Name.StartsWith("mnuAddCAP") Then
         boRet = OnExecuteAddCapitoloCommand(sender, e)
      ElseIf e.Name.StartsWith("mnuAddModels") Then
         ' The templates window is created on first use and afterwards only hidden, so here it is
         ' either shown again or brought to the front.
         If Not FTModelliForm.Visible Then
            FTModelliForm.Show(Me)
         Else
            FTModelliForm.Focus()
         End If
      ElseIf e.Name.StartsWith("mnuTool") Then
         boRet = OnExecuteToolCommand(sender, e)
      ElseIf e.Name.StartsWith("buTreeMove") Then
         boRet = OnExecuteMoveTreeNodeCommand(sender, e)

      ElseIf e.Name.StartsWith("mnuAddCollection") Then
         boRet = OnExecuteAddCollectionCommand(sender, e)

      ElseIf e.Name.StartsWith("comCollection") Then
         boRet = OnExecuteChangeCollectionCommand(sender, e)

      Else
         ' Unknown names are released so other handlers of the same event can take them. boRet
         ' stays True, so the command is not cancelled.
         e.Managed = False
      End If

      ' A failed handler shows the message queued in the event manager and cancels the command.
      If Not boRet Then
         BaseApp.Current.EventMan.Display()
         e.Cancel = True
      Else
         e.Cancel = False
      End If

   End Sub

   ''' <summary>
   ''' Undoes every AddHandler of priInitializeCommands, this handler included, so no command
   ''' reaches the closed form.
   ''' </summary>
   Private Sub frmDocFT2Raccolta_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)

      RemoveHandler Me.DropDownOpeningUICommand, AddressOf Me.frmDocFT2Raccolta_DropDownOpeningUICommand
      RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmDocFT2Raccolta_ExecuteUICommand

      RemoveHandler Me.barStruttura.RefreshingCommand, AddressOf Me.barStruttura_RefreshingCommand
      RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocFT2Raccolta_ExecuteUICommand
      RemoveHandler Me.FormClosed, AddressOf Me.frmDocFT2Raccolta_FormClosed_Commands

   End Sub

#Region "Struttura: refresh chechk e enable"

   Private Sub barStruttura_RefreshingCommand(sender As Object, args As EventArgs(Of ToolStripItem))

      ' Runs for each Tool menu item before it is shown. The item's Tag is the value that the
      ' command writes (CAP, USR or HID).
      Dim sTool As String = If(args.Value.Tag Is Nothing, String.Empty, args.Value.Tag.ToString)

      If sTool = "CAP" OrElse sTool = "USR" Then

         Dim sType As String = If(SelectedDocument Is Nothing, String.Empty, If(SelectedDocument.IsTipoNull(), String.Empty, SelectedDocument.Tipo))

         ' IsSelectedSystem is also True when there is no collection or no document, so the type
         ' items are then disabled and unchecked.
         If IsSelectedSystem Then

            ' | Non si puo' cambiare tipo ai documenti di sistema
            args.Value.Enabled = False
            CType(args.Value, ToolStripMenuItem).Checked = False

         Else

            ' Type can switch only between USR and CAP. A document of any other type, such as the
            ' FT0 root created with a collection, keeps its type.
            args.Value.Enabled = (sType = "USR" Or sType = "CAP")
            CType(args.Value, ToolStripMenuItem).Checked = (sType = sTool)

         End If

      ElseIf sTool = "HID" Then

         Dim sType As String = If(SelectedDocument Is Nothing, String.Empty, If(SelectedDocument.IsStatoNull(), String.Empty, SelectedDocument.Stato))
         ' Hiding stays available for any selected document, system collections included.
         args.Value.Enabled = (SelectedDocument IsNot Nothing)
         CType(args.Value, ToolStripMenuItem).Checked = (sType = sTool)

      End If

   End Sub
#End Region

#Region "priInitializeCommands"

   Private Sub priInitializeCommands()

      ' Registers the command handlers and builds the title and collection bars from named menu
      ' layouts. On any failure all handlers are removed again, so a half-built form receives no
      ' commands.
      Try

         AddHandler Me.DropDownOpeningUICommand, AddressOf Me.frmDocFT2Raccolta_DropDownOpeningUICommand
         AddHandler Me.ExecuteUICommand, AddressOf Me.frmDocFT2Raccolta_ExecuteUICommand

         AddHandler Me.barStruttura.RefreshingCommand, AddressOf Me.barStruttura_RefreshingCommand
         AddHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocFT2Raccolta_ExecuteUICommand
         AddHandler Me.FormClosed, AddressOf Me.frmDocFT2Raccolta_FormClosed_Commands

         ' | Elementi della bar titolo
         Dim locCommands() As ToolStripItem = clContextMenuManager.CreateItems("TITOLO.BAR", Nothing, Me)
         ' Keeps references to the two title text boxes by item name; priViewDocument and
         ' EnableControls work on them.
         If locCommands IsNot Nothing AndAlso locCommands.Length > 0 Then

            For Each tItem As ToolStripItem In locCommands
               If tItem.Name = "txtCI" Then
                  txtCodice = CType(tItem, ToolStripTextBox)
               ElseIf tItem.Name = "txtTitolo" Then
                  txtTitolo = CType(tItem, ToolStripTextBox)
               End If
            Next

            barTitolo.Items.AddRange(locCommands)

         End If

         ' | Elementi della bar raccolte
         Dim locCollCommands() As ToolStripItem = clContextMenuManager.CreateItems("RACCOLTA.BAR", Nothing, Me)
         If locCollCommands IsNot Nothing AndAlso locCollCommands.Length > 0 Then

            For Each tItem As ToolStripItem In locCollCommands
               ' | Recupera la combo
               If tItem.Name.EndsWith("comCollection") AndAlso TypeOf tItem Is ToolStripControlHost Then
                  Dim tControlHost As ToolStripControlHost = CType(tItem, ToolStripControlHost)
                  If TypeOf tControlHost.Control Is ucComboBox Then
                     comCollection = CType(tControlHost.Control, ucComboBox)
                  End If
               End If
            Next

            ' Scales the collection bar's images to the theme's preferred toolbar size.
            barCollection.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(ApplicationUIElement.Toolbar))
            barCollection.Items.AddRange(locCollCommands)

         End If


      Catch ex As Exception

         RemoveHandler Me.DropDownOpeningUICommand, AddressOf Me.frmDocFT2Raccolta_DropDownOpeningUICommand
         RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmDocFT2Raccolta_ExecuteUICommand

         RemoveHandler Me.barStruttura.RefreshingCommand, AddressOf Me.barStruttura_RefreshingCommand
         RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocFT2Raccolta_ExecuteUICommand
         RemoveHandler Me.FormClosed, AddressOf Me.frmDocFT2Raccolta_FormClosed_Commands

         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

   End Sub

#End Region


#End Region

#Region "Properties"

   <Obsolete("Proprieta' deprecatata che sara' rimossa in futuro")>
   Public ReadOnly Property FTModelliForm As frmToolFT
      Get
         ' Creates the templates window lazily. The closing handler on this form is attached only
         ' here, so it exists only after the window has been created once.
         If frmFTModelli Is Nothing Then

            frmFTModelli = New frmToolFT(factory)
            AddHandler frmFTModelli.eOKClicked, AddressOf frmFTModelli_eOKClicked
            AddHandler frmFTModelli.FormClosing, AddressOf frmFTModelli_FormClosing

            AddHandler Me.FormClosing, AddressOf frmDocFT2Raccolta_FormClosing_Deprecated

            ' | BUGFIX 4.4.002 - 16/01/2019
            ' | Sincronizza il form dei moderlli alla prima apertura
            frmFTModelli.Sync()
         End If
         Return frmFTModelli
      End Get
   End Property

   Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente
      Get
         ' Cached in cAutMin until InitializeMultiUser clears it.
         If cAutMin Is Nothing Then
            ' Configuration roles use authorisation 12374, set to Tutto on the company GUID for
            ' Config_2 or on the project GUID for Config_1. Other roles use 12305. The base value
            ' is used when no authorisation is found.
            If clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Then
               MyBase.proLoadRelazioni()
               cAutMin = clUtente.LibreriaAutorizzazioni(12374)
               If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2 Then
                  cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto
               ElseIf cAutMin IsNot Nothing Then
                  cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto
               End If
            Else
               cAutMin = clUtente.LibreriaAutorizzazioni(12305)
            End If
         End If
         If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
         Return cAutMin
      End Get
   End Property

   Public Overrides Property AutorizzazioneUtente As clAutorizzazioneUtente
      Get
         Return MyBase.AutorizzazioneUtente
      End Get
      Set(value As clAutorizzazioneUtente)
         ' For configuration roles, authorisation 12374 that is not applied to this document's
         ' GUID inherits Tutto from the company or project GUID. Example: Tutto on GUIDP_Azienda
         ' and NonApplicato on ObjectGUID give Tutto on ObjectGUID, provided ObjectGUID is not
         ' empty.
         If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_1 Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Config_2) AndAlso value.ID = 12374 AndAlso value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.NonApplicato Then
            proLoadRelazioni()
            If (value.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or value.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto) AndAlso Parameters.ObjectGUID <> Guid.Empty Then
               value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
            End If
         End If
         MyBase.AutorizzazioneUtente = value
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Protected Overrides ReadOnly Property FactoryConfiguration As String
      Get
         Return "cemfu.sqlclient"
      End Get
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Protected Overrides ReadOnly Property FactoryDataPath As String
      Get
         Return My.Application.Info.DirectoryPath
      End Get
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overrides ReadOnly Property DataMemberTable As String
      Get
         ' Main table of the form's data. It is also the prefix of the report manager name,
         ' FascicoloTecnico.Raccolta.
         Return "FascicoloTecnico"
      End Get
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Default Public Overrides Property ExtraParameters(sKey As String) As Object
      Get
         Return MyBase.ExtraParameters(sKey)
      End Get
      Set(value As Object)
         ' The base store keeps every value, and the two known keys are also copied into the GUID
         ' properties.
         MyBase.ExtraParameters(sKey) = value
         If value IsNot Nothing Then
            ' Accepts either a Guid or its string form. An empty or unparsable value leaves the
            ' existing GUID untouched. Example: key GUIDP_AZIENDA with a valid GUID string sets
            ' GUIDP_Azienda, and any other key is only stored.
            Dim gValue As Guid = If(TypeOf value Is Guid, CType(value, Guid), Guid.Empty)
            If gValue = Guid.Empty AndAlso Not Guid.TryParse(value.ToString(), gValue) Then gValue = Guid.Empty
            If gValue <> Guid.Empty Then
               Select Case sKey
                  Case "GUIDP"
                     GUIDP_Progetto = gValue
                  Case "GUIDP_AZIENDA"
                     GUIDP_Azienda = gValue
               End Select
            End If
         End If
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overrides Property EnableControls As Boolean
      Get
         Return boEnableControls
      End Get
      Set(value As Boolean)
         boEnableControls = value
         ' Disabling forces both title boxes read-only. Enabling leaves them as they are until
         ' priViewDocument sets ReadOnly for the shown document.
         If Not value AndAlso txtCodice IsNot Nothing Then txtCodice.ReadOnly = True
         If Not value AndAlso txtTitolo IsNot Nothing Then txtTitolo.ReadOnly = True
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overrides Property isNew As Boolean
      Get
         ' Reports new only when no Parameters were passed; the setter only forwards the value to
         ' the base.
         Dim boRet As Boolean = True
         If Parameters IsNot Nothing Then boRet = False
         Return boRet
      End Get
      Set(value As Boolean)
         MyBase.isNew = value
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Overrides Property isModi As Boolean
      Get
         ' Tree edits live only in nodes until priSetDS runs, so IsTreeModi is added to the base
         ' unsaved flag.
         Return MyBase.isModi Or IsTreeModi
      End Get
      Protected Set(value As Boolean)
         MyBase.isModi = value
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property SelectedCollection As RaccoltaRow
      Get
         Return rowSelectedCollection
      End Get
      Protected Set(value As RaccoltaRow)
         ' Nothing always clears the selection and empties the tree. Assigning the row that is
         ' already selected does nothing, so the tree is not rebuilt.
         If value Is Nothing Then
            rowSelectedCollection = Nothing
            If Not BaseApp.DesignMode Then priViewCollection(Nothing)
         ElseIf value IsNot rowSelectedCollection Then
            rowSelectedCollection = value
            If Not BaseApp.DesignMode Then priViewCollection(rowSelectedCollection)
         End If
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property SelectedDocument As FascicoloTecnicoRow
      Get
         Return rowSelectedDocument
      End Get
      Protected Set(value As FascicoloTecnicoRow)
         ' Unlike SelectedCollection, every assignment refreshes the detail panel and bar state,
         ' even when the row is the same.
         If value Is Nothing Then
            rowSelectedDocument = Nothing
            If Not BaseApp.DesignMode Then priViewDocument(Nothing)
         Else
            rowSelectedDocument = value
            If Not BaseApp.DesignMode Then priViewDocument(rowSelectedDocument)
         End If
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property IsSelectedSystem As Boolean
      Get
         Dim boRet As Boolean
         ' No collection or no document counts as system, so callers treat that state as
         ' read-only.
         If SelectedCollection Is Nothing Then
            boRet = True
         ElseIf SelectedDocument Is Nothing Then
            boRet = True
         Else
            boRet = boIsSelectedSystem
         End If
         Return boRet
      End Get
      Protected Set(value As Boolean)
         boIsSelectedSystem = value
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property IsTreeModi As Boolean
      Get
         Return boIsTreeModi
      End Get
      Private Set(value As Boolean)
         ' The base change callback fires only when the flag actually changes.
         If value <> boIsTreeModi Then
            boIsTreeModi = value
            If MyBase.IsModiChangedDelegate IsNot Nothing Then
               MyBase.IsModiChangedDelegate.Invoke(Me, System.EventArgs.Empty)
            End If
         End If
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property GUIDP_Progetto As Guid
      Get
         Return gGUIDP_Progetto
      End Get
      Protected Set(value As Guid)
         gGUIDP_Progetto = value
      End Set
   End Property

   <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
   Public Property GUIDP_Azienda As Guid
      Get
         Return gGUIDP_Azienda
      End Get
      Protected Set(value As Guid)
         gGUIDP_Azienda = value
      End Set
   End Property

#End Region

#Region "Overrides"

   Public Overrides Function ControllaCondizioni() As Boolean
      Return BaseApp.Current.EventMan.DBRevisionCheck(52)
   End Function

   Public Overrides Sub AbilitaControlli()

      ' For authorisation 12374, controls are enabled when the company, project or document GUID
      ' has Tutto. Other authorisations follow the base rule.
      Dim cAut As clAutorizzazioneUtente = AutorizzazioneUtente
      If cAut.ID = 12374 Then
         If cAut.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or cAut.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto Or cAut.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto Then
            EnableControls = True
         Else
            EnableControls = False
         End If
      Else
         MyBase.AbilitaControlli()
      End If

   End Sub

   Protected Overrides Sub InitializeMultiUser()
      MyBase.InitializeMultiUser()
      ' Makes AutorizzazioneMinimaRichiesta compute again for the new multi-user context.
      cAutMin = Nothing
   End Sub

   Public Overrides Function Init() As Boolean

      ' Sets up the data set and report manager before calling the base Init. The report language
      ' defaults to lowercase it, while row localisation uses uppercase IT.
      MyBase.ConsumerDataSource = New cemfuDataSet()
      MyBase.ReportManager = New clReportMan(String.Format("{0}.Raccolta", DataMemberTable), If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
      AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
      ReportManager.InitAutorizzazioni(13934, 13935, AutorizzazioneUtente)

      If comCollection IsNot Nothing Then
         ' The combo lists Raccolta rows by Titolo and returns their GUID as its value.
         bsRiepilogoRaccolte = New BindingSource()
         bsRiepilogoRaccolte.DataSource = ConsumerDataSource
         bsRiepilogoRaccolte.DataMember = "Raccolta"
         comCollection.DisplayIconMember = String.Empty
         comCollection.ImageList = Nothing
         comCollection.DisplayMember = "Titolo"
         comCollection.ValueMember = "GUID"
         comCollection.DataSource = bsRiepilogoRaccolte
      End If

      Return MyBase.Init()

   End Function

   Public Overrides Function ActivateWithParameters(args As OpenDocFormEventArgs) As Boolean

      Dim objValue As Object = Nothing

      Try

         ' Selection is applied only once data is loaded. Node Names are document GUID strings, so
         ' Find with searchAllChildren True locates the node at any depth. Each match is expanded
         ' and selected in turn, and the method returns False on every path.
         If isSync Then
            If args.Parameters.TryGetValue(enDefaultParameters.SelectGUID.ToString(), objValue) AndAlso objValue IsNot Nothing AndAlso TypeOf objValue Is Guid Then
               Dim gNode As Guid = CType(objValue, Guid)
               If gNode <> Guid.Empty Then
                  Using New clWaitCursor()
                     For Each nodo As TreeNode In tvStruttura.Nodes.Find(gNode.ToString(), True)
                        If nodo IsNot Nothing Then
                           nodo.Expand()
                           nodo.EnsureVisible()
                           tvStruttura.SelectedNode = nodo
                        End If
                     Next
                  End Using
               End If
            End If
         End If

      Catch ex As Exception

         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return False

   End Function

   Protected Overrides Sub proUpdateTitle()
      ' Tooltip, caption and tab text share one localized title.
      Dim sTitle As String = BaseApp.GetString("Gestione raccolte di modelli di sezioni")
      Me.ToolTipText = sTitle
      Me.Text = sTitle
      Me.TabText = sTitle
   End Sub

   Protected Overrides Function proEnsureVisibleInTree() As Boolean
      Return False
   End Function

   Protected Overrides Function proERRUnsaved() As Boolean
      Return BaseApp.Current.EventMan.Generate(12550, New String() {})
   End Function

   Protected Overrides Function proErrUpdateItem(ex As Exception) As Boolean
      Return MyBase.proErrUpdateItem(ex)
   End Function

#End Region

#Region "ISupportsEdit"

   Public ReadOnly Property CanCopy As Boolean Implements ISupportsEdit.CanCopy
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property CanCut As Boolean Implements ISupportsEdit.CanCut
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property CanDelete As Boolean Implements ISupportsEdit.CanDelete
      Get
         Dim boRet As Boolean
         ' Calls Focus(), which moves focus to the tree and returns whether that succeeded.
         ' Deleting also needs a selected node, a selected document, enabled controls and a
         ' non-system collection.
         If tvStruttura.Focus() AndAlso tvStruttura.SelectedNode IsNot Nothing AndAlso SelectedDocument IsNot Nothing AndAlso EnableControls Then
            If Not IsSelectedSystem Then
               boRet = True
            Else
               boRet = False
            End If
         Else
            boRet = False
         End If
         Return boRet
      End Get
   End Property

   Public ReadOnly Property CanPaste As Boolean Implements ISupportsEdit.CanPaste
      Get
         Dim boRet As Boolean = False
         ' Paste needs enabled controls, focus in the tree, a selected node and clipboard data in
         ' the CLIPFORMATDOCS format. A clipboard access that throws is logged and reported as not
         ' available.
         If Not EnableControls Or Not tvStruttura.Focused Then
            boRet = False
         Else
            Try
               If Clipboard.ContainsData(CLIPFORMATDOCS) Then
                  boRet = Not (tvStruttura.SelectedNode Is Nothing)
               End If
            Catch ex As Exception
               BaseApp.Current.GlobalLogger.Append(ex)
            End Try
         End If
         Return boRet
      End Get
   End Property

   Public ReadOnly Property CanRedo As Boolean Implements ISupportsEdit.CanRedo
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property CanSelectAll As Boolean Implements ISupportsEdit.CanSelectAll
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property CanShowProperties As Boolean Implements ISupportsEdit.CanShowProperties
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property CanUndo As Boolean Implements ISupportsEdit.CanUndo
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property RedoVisible As Boolean Implements ISupportsEdit.RedoVisible
      Get
         Return False
      End Get
   End Property

   Public ReadOnly Property UndoVisible As Boolean Implements ISupportsEdit.UndoVisible
      Get
         Return False
      End Get
   End Property

   Public Sub Copy() Implements ISupportsEdit.Copy
   End Sub

   Public Sub Cut() Implements ISupportsEdit.Cut
   End Sub

   Public Sub Delete() Implements ISupportsEdit.Delete

      ' CanDelete already excludes system collections; the extra check repeats that rule for
      ' direct callers.
      If CanDelete AndAlso Not IsSelectedSystem Then

         Dim sCI As String = If(SelectedDocument.IsCINull(), String.Empty, SelectedDocument.CI)
         Dim sTitolo As String = If(SelectedDocument.IsTitoloNull(), String.Empty, SelectedDocument.Titolo)
         ' Builds the name shown in the confirmation: both parts give CI - Titolo, otherwise
         ' whichever part is present. Example: CI 2.1 and Titolo Scope give 2.1 - Scope; only
         ' Titolo gives Scope.
         Dim sNome As String = If(Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo), String.Format("{0} - {1}", sCI, sTitolo), sCI & sTitolo)

         ' Deletes only when event 12370 is raised and the user answers Yes.
         If BaseApp.Current.EventMan.Generate(12370, New String() {sNome}) AndAlso BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
            ' Marks the rows of the node and of all its descendants deleted before the node leaves
            ' the tree, since priDelNodeDS walks the node's children.
            priDelNodeDS(CType(tvStruttura.SelectedNode, clNodoFT))
            tvStruttura.SelectedNode.Remove()
            tvStruttura.SelectedNode = If(tvStruttura.SelectedNode Is Nothing, Nothing, tvStruttura.SelectedNode)
            ' The rows already reflect the deletion, but the remaining tree still needs
            ' renumbering by priSetDS before saving.
            IsTreeModi = True
         End If

      End If

   End Sub

   Public Sub Paste() Implements ISupportsEdit.Paste

      Dim sMessage As String = String.Empty
      Dim iSeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.Info

      ' Errors are logged and turned into a localized critical message written in Finally. A run
      ' without error writes nothing.
      Try

         If CanPaste Then
            Dim sGuid As String = String.Empty
            Dim dsTarget As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
            If Clipboard.ContainsData(CLIPFORMATDOCS) Then
               Dim dsSource As cemfuDataSet = CType(Clipboard.GetData(CLIPFORMATDOCS), cemfuDataSet)
            End If
         End If

      Catch ex As Exception

         BaseApp.Current.GlobalLogger.Append(ex)
         iSeverity = enGlobalLoggerSeverity.Critical
         sMessage = BaseApp.GetString("Non è stato possibile incollare l'elemento dagli appunti di Windows")

      Finally

         If Not String.IsNullOrEmpty(sMessage) Then
            BaseApp.Current.GlobalLogger.AppendLine("Indicate", iSeverity, sMessage)
         End If

      End Try

   End Sub

   Public Sub Redo() Implements ISupportsEdit.Redo
   End Sub

   Public Sub SelectAll() Implements ISupportsEdit.SelectAll
   End Sub

   Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
   End Sub

   Public Sub Undo() Implements ISupportsEdit.Undo
   End Sub

#End Region

#Region "Funzioni Private e Protette"

#Region "Raccolte e documenti"

   Private Function priNewCollection() As RaccoltaRow
      ' Default collection type is FT0, with a root node.
      Return priNewCollection("FT0", True)
   End Function

   Private Function priNewCollection(sTipo As String) As RaccoltaRow
      Return priNewCollection(sTipo, True)
   End Function

   Private Function priNewCollection(sTipo As String, boNodoDefault As Boolean) As RaccoltaRow

      Dim rowRet As RaccoltaRow
      ' Asks for a name of up to 512 characters. A result that is empty after trimming creates
      ' nothing.
      Dim sNome As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento nuova raccolta"), BaseApp.GetString("Inserisci un nome da assegnare alla nuova raccolta:"), BaseApp.GetString("Nuova raccolta"), 512).Trim()

      If Not String.IsNullOrEmpty(sNome) Then

         ' | Verifica che non esista gia' una raccolta con lo stesso nome
         Dim rowsEsistenti() As RaccoltaRow = CType(CType(ConsumerDataSource, cemfuDataSet).Raccolta.Select(String.Format(" Titolo = '{0}' ", sNome.Replace("'", "''"))), RaccoltaRow())
         If rowsEsistenti IsNot Nothing AndAlso rowsEsistenti.Length > 0 Then
            ' A duplicate title shows event 11927 and returns Nothing, so the caller changes
            ' nothing.
            If BaseApp.Current.EventMan.Generate(11927, New String() {sNome}) Then
               BaseApp.Current.EventMan.Display()
            End If
            rowRet = Nothing
         Else
            rowRet = priNewCollection(sTipo, sNome, boNodoDefault)
         End If

      Else
         rowRet = Nothing
      End If

      Return rowRet

   End Function

   Private Function priNewCollection(sTipo As String, sNome As String, boNodoDefault As Boolean) As RaccoltaRow

      Dim rowRaccolta As RaccoltaRow = Nothing

      Try

         If Not String.IsNullOrEmpty(sNome) Then

            Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)

            ' New collections are never system (SYS False), start as CRE and take the uppercased
            ' UI language, or IT when none is set.
            rowRaccolta = ds.Raccolta.NewRaccoltaRow()
            rowRaccolta.GUID = Guid.NewGuid()
            rowRaccolta.Tipo = sTipo
            rowRaccolta.SYS = False
            rowRaccolta.Stato = "CRE"
            rowRaccolta.Titolo = sNome
            rowRaccolta.Localizzazione = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant())
            ds.Raccolta.AddRaccoltaRow(rowRaccolta)

            If boNodoDefault Then
               ' | Nodo radice della raccolta
               Dim rowFT As FascicoloTecnicoRow = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
               ' Root document row, titled like the collection and without a code. Its NodoSX and
               ' NodoDX stay unset until priSetDS numbers the tree.
               rowFT.GUID = Guid.NewGuid()
               rowFT.Titolo = rowRaccolta.Titolo
               rowFT.Tipo = sTipo
               rowFT.GUIDP_Raccolta = rowRaccolta.GUID
               rowFT.Localizzazione = rowRaccolta.Localizzazione
               rowFT.SetCINull()
               ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)
            End If

         End If

      Catch ex As Exception

         ' Any failure returns Nothing; a Raccolta row that was already added stays in the table.
         rowRaccolta = Nothing
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return rowRaccolta

   End Function

   Private Function priNewDocument(sTipo As String, iType As enGenericTreeStructureEditCommandTypes, nNodeRelation As BaseNode) As FascicoloTecnicoRow()
      Return priNewDocument(sTipo, iType, CType(nNodeRelation, NodeOrderedFT), 1)
   End Function

   Private Function priNewDocument(sTipo As String, iType As enGenericTreeStructureEditCommandTypes, nNodeRelation As NodeOrderedFT, iCount As Integer) As FascicoloTecnicoRow()
      Return Nothing
   End Function

   Private Function priEditDocument(rowDocument As FascicoloTecnicoRow, sCampo As String) As Boolean
      Return priEditDocument(rowDocument, sCampo, Nothing)
   End Function

   Private Function priEditDocument(rowDocument As FascicoloTecnicoRow, sCampo As String, objValore As Object) As Boolean

      Dim boRet As Boolean = False

      Try

         ' A Nothing row falls back to the selected document, and with no selection the result is
         ' False.
         If rowDocument Is Nothing Then rowDocument = SelectedDocument

         If rowDocument IsNot Nothing Then

            ' Values are trimmed, and an empty result sets the column to null instead of storing
            ' an empty string. Example: Titolo of two spaces sets Titolo to null. A field name
            ' other than Tipo, Stato, CI, Titolo or DS changes nothing, yet still returns True.
            Dim sValore As String = If(objValore Is Nothing, String.Empty, objValore.ToString().Trim())

            If String.IsNullOrEmpty(sValore) Then

               Select Case sCampo
                  Case "Tipo"
                     rowDocument.SetTipoNull()
                  Case "Stato"
                     rowDocument.SetStatoNull()
                  Case "CI"
                     rowDocument.SetCINull()
                  Case "Titolo"
                     rowDocument.SetTitoloNull()
                  Case "DS"
                     rowDocument.SetDSNull()
               End Select
               boRet = True

            Else

               Select Case sCampo
                  Case "Tipo"
                     rowDocument.Tipo = sValore
                  Case "Stato"
                     rowDocument.Stato = sValore
                  Case "CI"
                     rowDocument.CI = sValore
                  Case "Titolo"
                     rowDocument.Titolo = sValore
                  Case "DS"
                     rowDocument.DS = sValore
               End Select
               boRet = True

            End If

         End If

      Catch ex As Exception

         boRet = False
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      Return boRet

   End Function

   Private Sub priViewCollection(rowCollection As RaccoltaRow)

      ' With no collection, the tree is cleared and the detail panel shows the no-collection
      ' message.
      If rowCollection Is Nothing Then

         SelectedDocument = Nothing
         tvStruttura.Nodes.Clear()
         cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
         cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna raccolta selezionata")
         cMainSplitExtender.DetailPanel.EmptyMessagePicture = Nothing

      Else

         ' System flag comes from SYS, with null counting as not system.
         IsSelectedSystem = Not rowCollection.IsSYSNull() AndAlso rowCollection.SYS

         Using New clWaitCursor()
            tvStruttura.Nodes.Clear()
            ' Rebuilds the tree from the new collection's rows. The document selection is cleared
            ' afterwards because the old nodes are gone.
            priGetDS()
         End Using

         SelectedDocument = Nothing

      End If

   End Sub

   Private Sub priViewNode(nSelectedNode As NodeOrderedFT)
      ' Nodes that carry no row give Nothing, which empties the detail panel.
      SelectedDocument = CType(If(nSelectedNode IsNot Nothing, nSelectedNode.CurrentRow, Nothing), FascicoloTecnicoRow)
   End Sub

   Private Sub priViewDocument(rowDocument As FascicoloTecnicoRow)

      ' Handlers are detached while the boxes are filled from the row; otherwise each assignment
      ' would write back into the row and refresh the node. They are attached again at the end.
      RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
      RemoveHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
      RemoveHandler txtDS.TextChanged, AddressOf txt_TextChanged

      If rowDocument Is Nothing Then

         ' With no document, every add, tool and edit command is disabled, and the boxes are
         ' emptied and made read-only.
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.Add) = False
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.Add) = False
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Nest Or enGenericTreeStructureEditCommandTypes.Add) = False
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Add Or enGenericTreeStructureEditCommandTypes.Custom) = False
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Tool) = False
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Edit) = False

         txtCodice.Text = String.Empty
         txtCodice.ReadOnly = True
         txtTitolo.Text = String.Empty
         txtTitolo.ReadOnly = True
         txtDS.Text = String.Empty
         txtDS.ReadOnly = True

         cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
         cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun modello di sezione selezionato")
         cMainSplitExtender.DetailPanel.EmptyMessagePicture = Nothing
         cMainSplitExtender.DetailPanel.InnerControl = Nothing

      Else

         Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
         Dim sTipo As String = If(rowDocument.IsTipoNull(), String.Empty, rowDocument.Tipo)

         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.Add) = EnableControls
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Tool) = EnableControls
         barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Edit) = EnableControls

         ' System collections are read-only: all structure commands are off and all boxes are
         ' read-only, whatever EnableControls says.
         If IsSelectedSystem Then

            ' | Le raccolte di sistema sono in sola lettura
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.Add) = False
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.Add) = False
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Nest Or enGenericTreeStructureEditCommandTypes.Add) = False
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Add Or enGenericTreeStructureEditCommandTypes.Custom) = False
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Tool) = False
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Edit) = False
            txtCodice.ReadOnly = True
            txtTitolo.ReadOnly = True
            txtDS.ReadOnly = True

         Else

            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.Add) = EnableControls
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.Add) = EnableControls
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Nest Or enGenericTreeStructureEditCommandTypes.Add) = EnableControls
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Add Or enGenericTreeStructureEditCommandTypes.Custom) = EnableControls
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Tool) = EnableControls
            barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Edit) = EnableControls
            ' The code box is editable only for CAP documents; every other type always gets a
            ' read-only code.
            txtCodice.ReadOnly = If(sTipo = "CAP", Not EnableControls, True)
            txtTitolo.ReadOnly = Not EnableControls
            txtDS.ReadOnly = Not EnableControls

         End If

         txtCodice.Text = If(rowDocument.IsCINull(), String.Empty, rowDocument.CI)
         txtTitolo.Text = If(rowDocument.IsTitoloNull(), String.Empty, rowDocument.Titolo)
         txtDS.Text = If(rowDocument.IsDSNull(), String.Empty, rowDocument.DS)
         ' txtDS becomes the detail panel's content only when a document is shown.
         cMainSplitExtender.DetailPanel.InnerControl = txtDS

      End If

      AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
      AddHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
      AddHandler txtDS.TextChanged, AddressOf txt_TextChanged

   End Sub

   Private Function priGenerateRecordSelectionFormula(sReportClassName As String) As String

      Dim sBuilderFormula As StringBuilder = Nothing

      Try

         Dim ds As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
         ' Flags come from the report class name: .short drops FT1, FT2 and FT3 rows, .custom
         ' drops system rows, and .cap keeps only chapters. Names may combine them.
         Dim bShortFT As Boolean = sReportClassName.Contains(".short")
         Dim bIncludeCustom As Boolean = sReportClassName.Contains(".custom")
         Dim bCapitoliOnly As Boolean = sReportClassName.Contains(".cap")

         ' | Filtra i documenti della raccolta
         Dim rowsFT As EnumerableRowCollection(Of FascicoloTecnicoRow) = ds.FascicoloTecnico.Where(
            Function(rowFT As FascicoloTecnicoRow) As Boolean
               Dim boIncluso As Boolean
               ' Only rows of the selected collection are taken. Any row tied to a machine is
               ' excluded.
               If Not rowFT.IsGUIDP_MacchinaNull() Then
                  boIncluso = False
               ElseIf SelectedCollection Is Nothing OrElse rowFT.IsGUIDP_RaccoltaNull() OrElse rowFT.GUIDP_Raccolta <> SelectedCollection.GUID Then
                  boIncluso = False
               Else
                  Dim sTipo As String = If(rowFT.IsTipoNull(), String.Empty, rowFT.Tipo)
                  ' Example: a report class name containing .short and .cap keeps only chapter
                  ' rows whose Tipo is not FT1, FT2 or FT3.
                  If bShortFT AndAlso (sTipo = "FT1" Or sTipo = "FT2" Or sTipo = "FT3") Then
                     boIncluso = False
                  ElseIf bIncludeCustom AndAlso rowFT.IsSistema Then
                     boIncluso = False
                  ElseIf bCapitoliOnly AndAlso Not rowFT.IsCapitolo Then
                     boIncluso = False
                  Else
                     boIncluso = True
                  End If
               End If
               Return boIncluso
            End Function).Select(Function(rowFT) rowFT)

         ' Joins one clause per row with OR. Example: two rows give {FascicoloTecnico.GUID} = 'g1'
         ' OR {FascicoloTecnico.GUID} = 'g2', with padding spaces. No rows, or an exception, give
         ' an empty string.
         If rowsFT IsNot Nothing AndAlso rowsFT.Count() > 0 Then
            For Each rowFT As FascicoloTecnicoRow In rowsFT
               If sBuilderFormula Is Nothing Then
                  sBuilderFormula = New StringBuilder(&H400)
               Else
                  sBuilderFormula.Append(" OR ")
               End If
               sBuilderFormula.Append(" {FascicoloTecnico.GUID} = '")
               sBuilderFormula.Append(rowFT.GUID.ToString())
               sBuilderFormula.Append("' ")
            Next
         End If

      Catch ex As Exception

         sBuilderFormula = Nothing
         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

      If sBuilderFormula IsNot Nothing Then
         Return sBuilderFormula.ToString()
      End If

      Return String.Empty

   End Function

#End Region

#Region "Eventi del form"

   Private Sub frmDocFT2Raccolta_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles MyBase.eSync
      ' Loading also fills the Raccolta table and sends the uppercased UI language, IT by default,
      ' as the Locale load parameter.
      e.Command.ChildTables.Add("Raccolta")
      e.Command.LoadParameters(String.Empty).Configuration("Locale") = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant())
   End Sub

   Private Sub frmDocFT2Raccolta_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.eBeforeUpdate
      ' Writes the tree into rows and renumbers NodoSX/NodoDX before saving. Without this step,
      ' moved or added nodes would not reach the saved data.
      priSetDS()
   End Sub

   Private Sub frmDocFT2Raccolta_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles MyBase.eUpdate
      ' Saving also writes the Raccolta table, so new collections are stored together with their
      ' documents.
      e.Command.ChildTables.Add("Raccolta")
   End Sub

   Private Sub frmDocFT2Raccolta_Load(sender As Object, e As System.EventArgs) Handles Me.Load

      ' Shows the collection the combo holds at load time, then applies the opening parameters,
      ' such as a node to select.
      If comCollection IsNot Nothing AndAlso comCollection.SelectedItem IsNot Nothing AndAlso TypeOf comCollection.SelectedItem Is DataRowView Then
         SelectedCollection = CType(CType(comCollection.SelectedItem, DataRowView).Row, RaccoltaRow)
      End If

      ActivateWithParameters(Parameters)

   End Sub

   Private Sub frmDocFT2Raccolta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

      If ReportManager IsNot Nothing Then
         RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
      End If

   End Sub

   Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)

      Dim sFormula As String = String.Empty

      ' Reports whose class name starts with docFTx01 get no formula. For the others, an empty
      ' formula cancels printing after event 12431.
      If Not e.ReportClassName.StartsWith("docFTx01") Then

         sFormula = priGenerateRecordSelectionFormula(e.ReportClassName)
         If String.IsNullOrEmpty(sFormula) AndAlso BaseApp.Current.EventMan.Generate(12431, New String() {e.ReportTitle}) Then
            e.Cancel = True
            BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
         End If

         ' | Salva le modifiche prima della stampa
         If IsDel And Not e.Cancel AndAlso BaseApp.Current.EventMan.Generate(205, New String() {e.ReportTitle, CI}) Then
            If BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress) = enMsgBoxResult.Cancel Then
               e.Cancel = True
            Else
               Dim boUpdated As Boolean = False
               Using New clWaitCursor()
                  boUpdated = UpdateItem()
               End Using
               If Not boUpdated Then
                  BaseApp.Current.EventMan.Display()
                  e.Cancel = True
               End If
            End If
         End If

      End If

      If Not e.Cancel Then

         ' When the application's local report data holds a LocalReportFormula table, that table
         ' is passed along with a locale placeholder parameter.
         Dim dsLocal As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
         Dim dtFormula As DataTable = If(dsLocal.Tables.Contains("LocalReportFormula"), dsLocal.Tables("LocalReportFormula"), Nothing)
         If dtFormula IsNot Nothing Then
            ReportManager.ReportParameter(enDefaultReportParameters.LocalReportFormula.ToString()) = dtFormula
            ReportManager.ReportParameter(enDefaultReportParameters.ReportLocale.ToString()) = "{@ReportLocale}"
         End If
         ' The formula is assigned even when empty, as it is for docFTx01 reports.
         ReportManager.RecordSelectionFormula = sFormula

      End If

   End Sub

   Private Sub txt_TextChanged(sender As Object, e As System.EventArgs)

      If SelectedDocument IsNot Nothing Then

         Dim sCampo As String = String.Empty
         Dim objValore As Object = Nothing

         ' ToolStripTextBox is a host item, not a TextBoxBase, so it is tested first. The box's
         ' Tag is the column name, and empty text becomes Nothing, which sets the column to null.
         If TypeOf sender Is ToolStripTextBox Then
            Dim txtTool As ToolStripTextBox = CType(sender, ToolStripTextBox)
            If txtTool.Tag IsNot Nothing Then sCampo = txtTool.Tag.ToString()
            If Not String.IsNullOrEmpty(txtTool.Text) Then objValore = txtTool.Text
         ElseIf TypeOf sender Is TextBoxBase Then
            Dim txtBox As TextBoxBase = CType(sender, TextBoxBase)
            If txtBox.Tag IsNot Nothing Then sCampo = txtBox.Tag.ToString()
            If Not String.IsNullOrEmpty(txtBox.Text) Then objValore = txtBox.Text
         End If

         If priEditDocument(SelectedDocument, sCampo, objValore) Then priRefreshSelectedNode()

      End If

   End Sub

#End Region

#Region "Albero delle strutture e raccolte"

#Region "Gestione Nodi"

   ''' <summary>
   ''' Adds iQta new nodes, CAP sections or USR documents, placed relative to the selected node
   ''' according to the position flags. Only nodes are created here.
   ''' </summary>
   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
   Public Function AggiungiNodo(iQta As Integer, boCapitolo As Boolean, iPosition As enGenericTreeStructureEditCommandTypes) As Boolean

      Dim nodoSelezionato As clNodoFT = Nothing
      Dim nodoPadre As clNodoFT = Nothing
      Dim iTypeDefault As Integer = 0
      ' Without a selected node, any placement falls back to Top, which appends to the root list.
      If Not iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Top) AndAlso tvStruttura.SelectedNode Is Nothing Then
         iPosition = enGenericTreeStructureEditCommandTypes.Top
      End If

      Try

         ' Nest appends the new nodes under the selected node, after its existing children.
         If iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Nest) Then

            nodoSelezionato = CType(tvStruttura.SelectedNode, clNodoFT)
            If nodoSelezionato IsNot Nothing Then
               If nodoSelezionato.GetNodeCount(False) > 0 Then
                  nodoPadre = CType(nodoSelezionato.Nodes(nodoSelezionato.Nodes.Count - 1), clNodoFT)
               End If
            End If

         ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.After) Then

            ' After inserts behind the selected node among its siblings. If that node is its
            ' parent's last child, the case becomes Nest on the parent, which appends to the same
            ' list.
            nodoPadre = CType(tvStruttura.SelectedNode, clNodoFT)
            If nodoPadre IsNot Nothing AndAlso nodoPadre.Parent IsNot Nothing Then

               nodoSelezionato = CType(nodoPadre.Parent, clNodoFT)
               If nodoSelezionato.LastNode Is nodoPadre Then iPosition = enGenericTreeStructureEditCommandTypes.Nest

            End If

         ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Before) Then

            nodoPadre = CType(tvStruttura.SelectedNode, clNodoFT)
            If nodoPadre IsNot Nothing Then
               ' Before with a previous sibling becomes After that sibling, so both cases share
               ' one index rule. With no previous sibling, nodes go in at the selected node's
               ' index.
               If nodoPadre.PrevNode IsNot Nothing Then
                  nodoPadre = CType(nodoPadre.PrevNode, clNodoFT)
                  iPosition = enGenericTreeStructureEditCommandTypes.After
               End If
               If nodoPadre.Parent IsNot Nothing Then
                  nodoSelezionato = nodoPadre.Parent
               End If
            End If

         Else
            ' Top, and any value without a placement flag, append at the end of the root list.
            If tvStruttura.GetNodeCount(False) > 0 Then
               nodoPadre = CType(tvStruttura.Nodes(tvStruttura.Nodes.Count - 1), clNodoFT)
            End If
         End If

         ' Each new node gets a fresh GUID, also used as its Name so Nodes.Find in
         ' ActivateWithParameters can locate it. No row exists until the node is selected or
         ' priSetDS runs.
         For i As Integer = 1 To iQta 'nubmer of increment

            Dim nodoNew As New clNodoFT()
            If boCapitolo Then
               nodoNew.GroupName = "CAP"
               nodoNew.Title = BaseApp.GetString("Nuova sezione")
               iTypeDefault = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTCAPZZZ")
            Else
               nodoNew.GroupName = "USR"
               nodoNew.Title = BaseApp.GetString("Nuovo documento")
               iTypeDefault = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTZZZZZZ")
            End If
            nodoNew.GUID = Guid.NewGuid() 'GUid che identifica il nodo
            nodoNew.Name = nodoNew.GUID.ToString() 'nome del nodo

            If iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Nest) Then
               nodoSelezionato.Nodes.Add(nodoNew)
            ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.After) Then
               If nodoSelezionato Is Nothing Then
                  ' Inserting at Index + i keeps the new nodes in order. Example: a selected node
                  ' at index 3 with iQta 2 gives inserts at 4 and 5.
                  tvStruttura.Nodes.Insert(nodoPadre.Index + i, nodoNew)
               Else
                  nodoSelezionato.Nodes.Insert(nodoPadre.Index + i, nodoNew)
               End If
            ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Before) Then
               If nodoSelezionato Is Nothing Then
                  tvStruttura.Nodes.Insert(nodoPadre.Index, nodoNew)
               Else
                  nodoSelezionato.Nodes.Insert(nodoPadre.Index, nodoNew)
               End If
            Else
               tvStruttura.Nodes.Add(nodoNew)
            End If
            nodoNew.Text = nodoNew.Text 'Si aggiurna il testo del nodo
            nodoNew.ImageIndex = iTypeDefault
            nodoNew.SelectedImageIndex = nodoNew.ImageIndex
         Next i

         ' Only nodes changed, so this flag makes the form count as modified until priSetDS.
         IsTreeModi = True

      Catch ex As Exception

         BaseApp.Current.GlobalLogger.Append(ex)

      Finally

      End Try
   End Function

   ''' <summary>
   ''' Mirrors the selected row onto its node: group, icon, trimmed code, title and description,
   ''' plus the hidden style.
   ''' </summary>
   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub priRefreshSelectedNode()

      If tvStruttura.SelectedNode Is Nothing OrElse Not TypeOf tvStruttura.SelectedNode Is clNodoFT OrElse SelectedDocument Is Nothing Then Exit Sub

      Dim nodoSelezionato As clNodoFT = CType(tvStruttura.SelectedNode(), clNodoFT)

      ' A null Stato is shown as CRE, and the node keeps that value, so the next priSetDS writes
      ' CRE into the row.
      Dim sTipo As String = If(SelectedDocument.IsStatoNull(), "CRE", SelectedDocument.Stato)

      nodoSelezionato.GroupName = SelectedDocument.Tipo

      nodoSelezionato.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(SelectedDocument, DataRowState.Unchanged)
      nodoSelezionato.SelectedImageIndex = nodoSelezionato.ImageIndex

      If Not SelectedDocument.IsCINull() Then
         nodoSelezionato.CI = SelectedDocument.CI.Trim()
      Else
         nodoSelezionato.CI = String.Empty
      End If
      If Not SelectedDocument.IsTitoloNull() Then
         nodoSelezionato.Title = SelectedDocument.Titolo.Trim()
      Else
         nodoSelezionato.Title = String.Empty
      End If
      If Not SelectedDocument.IsDSNull() Then
         nodoSelezionato.DS = SelectedDocument.DS.Trim()
      Else
         nodoSelezionato.DS = String.Empty
      End If

      ' Hidden nodes are struck out and grey; any other state restores the tree's font and text
      ' colour.
      If sTipo = "HID" Then
         ' | Gestione stile nodo hidden
         nodoSelezionato.Stato = "HID"
         nodoSelezionato.NodeFont = New Font(tvStruttura.Font, FontStyle.Strikeout)
         nodoSelezionato.ForeColor = SystemColors.GrayText
      Else
         nodoSelezionato.Stato = sTipo
         nodoSelezionato.NodeFont = tvStruttura.Font
         nodoSelezionato.ForeColor = SystemColors.ControlText
      End If

   End Sub


   '''<summary>
   ''' Gestione della traslazione e tipo di riordino dei nodi.
   ''' <para>
   ''' <c>boIncremento</c>   0 = Sposta indietro
   '''						   1 = Sposta Avanti
   '''<c>boLivello</c>      0 = Si sposta lo step di avanzamento
   '''						   1 = Si avanza se il nodo traslato e' un capitolo
   ''' </para>
   '''</summary>
   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Public Sub SpostaNodo(nSelectedNode As clNodoFT, boIncremento As Boolean, boLivello As Boolean)

      If Not nSelectedNode Is Nothing Then

         Try
            Dim nodoNew As clNodoFT = Nothing

            Dim iPosNew As Integer = -1
            Dim iPosOld As Integer = -1

            Dim iMaxPosNew As Integer

            ' Moves a node by inserting a duplicate with the same GUID and removing the original,
            ' so the moved node still matches its row.
            nodoNew = nSelectedNode.DuplicateNode(nSelectedNode.GUID)

            ' Single step: the node moves one position among its siblings.
            If boLivello = False Then 'Funzionamento per leve singole

               If nSelectedNode.Parent Is Nothing Then
                  iMaxPosNew = tvStruttura.Nodes.Count - 1
               Else
                  iMaxPosNew = nSelectedNode.Parent.Nodes.Count - 1
               End If

               If boIncremento = True Then

                  'Si sposta avanti
                  iPosOld = nSelectedNode.Index


                  ' Forward target is Index + 2 both when a sibling follows the next one and when
                  ' the next one is last, because insertion happens before the original is
                  ' removed. Example: A, B, C with A selected: inserting at 2 gives A, B, A', C,
                  ' and removing index 0 gives B, A', C.
                  If Not nSelectedNode.NextNode Is Nothing Then
                     If Not nSelectedNode.NextNode.NextNode Is Nothing Then
                        iPosNew = nSelectedNode.NextNode.NextNode.Index
                     Else
                        'ultima posizione
                        iPosNew = iPosOld + 2
                     End If
                  End If

               Else

                  'Si sposta indietro
                  iPosOld = nSelectedNode.Index
                  ' Backward inserts before the previous sibling, which shifts the original one
                  ' place, hence iPosOld + 1. Example: moving C in A, B, C: inserting at 1 gives
                  ' A, C', B, C, and removing index 3 gives A, C', B.
                  If Not nSelectedNode.PrevNode Is Nothing Then
                     iPosNew = nSelectedNode.PrevNode.Index
                     iPosOld = iPosOld + 1
                  End If
               End If

               ' A first node moving back, or a last node moving forward, leaves iPosNew at -1,
               ' and nothing moves.
               If iPosNew >= 0 And iPosOld >= 0 Then

                  tvStruttura.SuspendLayout()

                  If nSelectedNode.Parent Is Nothing Then
                     tvStruttura.Nodes.Insert(iPosNew, nodoNew)
                     tvStruttura.Nodes.RemoveAt(iPosOld)

                  Else
                     nSelectedNode.Parent.Nodes.Insert(iPosNew, nodoNew)
                     nSelectedNode.Parent.Nodes.RemoveAt(iPosOld)

                  End If

                  tvStruttura.SelectedNode = nodoNew 'Resetta il focus sul nodo inserito

               End If

               nSelectedNode = CType(tvStruttura.SelectedNode, clNodoFT)
               tvStruttura.Select()

            Else 'Movimento segue l'intero ramo
               ' Branch move forward: the node becomes the first child of the nearest following
               ' sibling that is a chapter. With no chapter after it, nothing moves.
               If boIncremento = True Then
                  'si sposta avanti
                  iPosOld = nSelectedNode.Index
                  If Not nSelectedNode.NextNode Is Nothing Then
                     ' determina fine ramo
                     Dim bEndBranch As Boolean = False
                     Dim nTemp As clNodoFT = TryCast(nSelectedNode.NextNode(), clNodoFT)
                     Do
                        If nTemp Is Nothing Then
                           bEndBranch = True
                        ElseIf nTemp.IsCapitolo Then
                           iPosNew = nTemp.Index
                           bEndBranch = True
                        Else
                           nTemp = CType(nTemp.NextNode(), clNodoFT)
                        End If
                     Loop Until bEndBranch
                  End If
               Else
                  'si sposta indietro
                  iPosOld = nSelectedNode.Index
                  ' Branch move backward: the node leaves its parent and is placed just before
                  ' that parent in the grandparent's list, or in the root list. A root node has no
                  ' parent and stays.
                  If Not nSelectedNode.Parent Is Nothing Then
                     iPosNew = nSelectedNode.Parent.Index
                  End If
               End If

               If iPosNew >= 0 And iPosOld >= 0 Then

                  tvStruttura.SuspendLayout()

                  If boIncremento = True Then

                     'Ripresenta lo stesso comportamento
                     If nSelectedNode.Parent Is Nothing Then
                        tvStruttura.Nodes(iPosNew).Nodes.Insert(0, nodoNew)
                        tvStruttura.Nodes.RemoveAt(iPosOld)
                     Else
                        nSelectedNode.Parent.Nodes(iPosNew).Nodes.Insert(0, nodoNew)
                        nSelectedNode.Parent.Nodes.RemoveAt(iPosOld)

                     End If

                  Else

                     'La retrocessione opera solo a livelli Maggiori dell'1
                     If Not nSelectedNode.Parent Is Nothing Then

                        If nSelectedNode.Parent.Parent Is Nothing Then
                           tvStruttura.Nodes.Insert(iPosNew, nodoNew)
                        Else
                           nSelectedNode.Parent.Parent.Nodes.Insert(iPosNew, nodoNew)
                        End If
                        ' The original is removed from the old parent's list, where its index has
                        ' not changed.
                        nSelectedNode.Parent.Nodes.RemoveAt(iPosOld)

                     End If

                  End If

                  tvStruttura.SelectedNode = nodoNew 'Resetta il focus sul nodo inserito

               End If

               nSelectedNode = CType(tvStruttura.SelectedNode, clNodoFT)
               tvStruttura.Select()

            End If

            ' Set even when nothing moved.
            IsTreeModi = True

         Catch exTreeMoveNode As Exception

            tvStruttura.ResumeLayout()
            BaseApp.Current.GlobalLogger.Append(exTreeMoveNode)

         Finally

            tvStruttura.ResumeLayout()

         End Try

      End If

   End Sub

   ''' <summary>
   ''' Rebuilds the tree from rows ordered by NodoSX, using a stack of open ancestors. A row whose
   ''' NodoDX is not below the top's NodoDX lies outside that ancestor, so the top is popped;
   ''' otherwise the row becomes a child of the top.
   ''' </summary>
   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub priGetDS()

      Try

         tvStruttura.SuspendLayout()
         Dim nodeStack As New Stack(Of clNodoFT)
         Dim nodeNew As clNodoFT = Nothing
         Dim nodeTop As clNodoFT = Nothing
         Dim boSetNodeOK As Boolean = False

         With CType(ConsumerDataSource, cemfuDataSet)
            Dim rowDocument() As FascicoloTecnicoRow = priFilterRows(.FascicoloTecnico)

            For Each rowFT As FascicoloTecnicoRow In rowDocument

               nodeNew = New clNodoFT

               ' Tipologia documento
               nodeNew.Name = rowFT.GUID.ToString
               nodeNew.GUID = rowFT.GUID
               nodeNew.Value = rowFT.GUID
               If Not rowFT.IsTipoNull Then nodeNew.GroupName = rowFT.Tipo

               ' Codice ID
               If Not rowFT.IsCINull Then nodeNew.CI = rowFT.CI

               ' Descrizione Documento
               If Not rowFT.IsDSNull Then nodeNew.DS = rowFT.DS


               ' Il nodeNew DX
               If Not rowFT.IsNodoDXNull Then nodeNew.NodoDX = rowFT.NodoDX

               ' Il nodeNew SX
               If Not rowFT.IsNodoSXNull Then nodeNew.NodoSX = rowFT.NodoSX

               ' Titolo
               If Not rowFT.IsTitoloNull Then nodeNew.Title = priFixDBTitolo(rowFT)

               ' Stato
               If Not rowFT.IsStatoNull Then nodeNew.Stato = rowFT.Stato Else nodeNew.Stato = String.Empty
               If nodeNew.Stato = "HID" Then
                  nodeNew.NodeFont = New Font(tvStruttura.Font, FontStyle.Strikeout)
                  nodeNew.ForeColor = SystemColors.GrayText
               End If

               nodeNew.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(rowFT)
               nodeNew.SelectedImageIndex = nodeNew.ImageIndex

               boSetNodeOK = False
               Do
                  If nodeStack.Count = 0 Then
                     tvStruttura.Nodes.Add(nodeNew)
                     nodeStack.Push(nodeNew)
                     boSetNodeOK = True
                     ' | Esci
                  Else

                     nodeTop = CType(nodeStack.Peek(), clNodoFT)

                     ' Example: root (1,6), A (2,3), B (4,5). A goes under root. For B, 5 >= 3
                     ' pops A, then 5 < 6 puts B under root.
                     If nodeNew.NodoDX >= nodeTop.NodoDX Then
                        ' | Pop: Esci
                        nodeStack.Pop()
                        ' | Stay on the do/while loop...
                     Else
                        nodeTop.Nodes.Add(nodeNew)
                        nodeStack.Push(nodeNew)
                        boSetNodeOK = True
                        ' | Esci
                     End If

                  End If
               Loop Until boSetNodeOK
            Next
         End With

      Catch ex As Exception

         BaseApp.Current.GlobalLogger.Append(ex)

      Finally

         ' The freshly built tree matches the rows, so it is not marked modified.
         IsTreeModi = False
         tvStruttura.ResumeLayout()

      End Try

   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Function priFilterRows(table As cemfuDataSet.FascicoloTecnicoDataTable) As FascicoloTecnicoRow()

      ' | Filtra per raccolta
      Dim sFilter As String = " GUIDP_Raccolta = '{0}' "
      ' With no collection, the filter uses the empty GUID. Sorting by NodoSX is required by the
      ' stack in priGetDS, which needs each parent before its descendants.
      If SelectedCollection Is Nothing Then
         sFilter = String.Format(sFilter, Guid.Empty)
      Else
         sFilter = String.Format(sFilter, SelectedCollection.GUID)
      End If

      Return CType(table.Select(sFilter, " NodoSX ASC, NodoDX ASC "), FascicoloTecnicoRow())

   End Function

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Function priFixDBTitolo(row As FascicoloTecnicoRow) As String
      ' | A VOLTE ERRORE DI BATCH (SCAMBIO DI RECORD per gli ISO 
      '   Nell'attesa di correggere il DB le vediamo qui
      '   Queste vanno eliminate quando il DB verra' fixato
      If row.Titolo = "UNI EN 982" Then
         ' Known titles are replaced in the row itself, so merely loading such a row marks it
         ' modified.
         row.Titolo = "UNI EN ISO 4413"
      ElseIf row.Titolo = "UNI EN 983" Then
         row.Titolo = "UNI EN ISO 4414"
      End If
      Return row.Titolo
   End Function

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub priSetDS()

      Dim ds2 As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
      ' Numbers the whole tree in one pass. The counter carries across root nodes, so every node
      ' gets distinct left and right values.
      Dim iSX As Integer = 0

      For Each nodo As clNodoFT In tvStruttura.Nodes
         ' Rigenerazione delle connessioni di ogni nodeNew
         priSetDS(ds2, nodo, iSX)
      Next
      IsTreeModi = False

   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub priSetDS(ByRef ds2 As cemfuDataSet, ByRef nNodo As clNodoFT, ByRef iSX As Integer)

      Dim boNewNode As Boolean = False
      Dim tbFTs As cemfuDataSet.FascicoloTecnicoDataTable = ds2.FascicoloTecnico

      ' Nodes with no row yet get one here. It is added to the table only after its subtree is
      ' processed, so the new rows of descendants are added first.
      Dim row As FascicoloTecnicoRow = tbFTs.FindByGUID(nNodo.GUID)
      If row Is Nothing Then
         row = tbFTs.NewFascicoloTecnicoRow()
         row.GUID = nNodo.GUID
         row.SetGUIDP_MacchinaNull()
         If Not String.IsNullOrEmpty(nNodo.DS) Then row.DS = nNodo.DS
         boNewNode = True
      End If

      ' Left value on entering the node, right value after all its descendants. Example: a root
      ' with two leaves gives root 1 and 6, first leaf 2 and 3, second leaf 4 and 5.
      iSX = iSX + 1
      If SelectedCollection Is Nothing Then
         row.SetGUIDP_RaccoltaNull()
      Else
         row.GUIDP_Raccolta = SelectedCollection.GUID
      End If
      ' Each column is written only when it differs, so rows that did not change are not marked
      ' modified.
      If row.IsNodoSXNull OrElse row.NodoSX <> iSX Then row.NodoSX = iSX
      If row.IsTipoNull OrElse row.Tipo <> nNodo.GroupName Then row.Tipo = nNodo.GroupName
      If row.IsCINull OrElse row.CI.Trim <> nNodo.CI.Trim Then row.CI = nNodo.CI.Trim
      If row.IsTitoloNull OrElse row.Titolo <> nNodo.Title Then row.Titolo = nNodo.Title

      ' An empty node state is stored as null.
      If String.IsNullOrEmpty(nNodo.Stato) Then

         If Not row.IsStatoNull Then row.SetStatoNull()

      Else

         If row.IsStatoNull OrElse row.Stato <> nNodo.Stato Then row.Stato = nNodo.Stato

      End If

      ' Localisation is filled only for rows that have none.
      If row.IsLocalizzazioneNull Then
         If String.IsNullOrEmpty(BaseApp.Localisation) Then
            row.Localizzazione = "IT"
         Else
            row.Localizzazione = BaseApp.Localisation.ToUpperInvariant()
         End If
      End If

      For Each nSubNodo As clNodoFT In nNodo.Nodes
         priSetDS(ds2, nSubNodo, iSX)
      Next

      iSX = iSX + 1
      If row.IsNodoDXNull OrElse row.NodoDX <> iSX Then row.NodoDX = iSX
      If boNewNode Then tbFTs.AddFascicoloTecnicoRow(row)

   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub priDelNodeDS(nNodo As clNodoFT)

      ' | Elimina i nodi che sono addossati al nodo ricevuto (tutta le discendenza)
      For Each nSubNodo As clNodoFT In nNodo.Nodes
         priDelNodeDS(nSubNodo)
      Next

      Dim rowDoc As FascicoloTecnicoRow = CType(ConsumerDataSource, cemfuDataSet).FascicoloTecnico.FindByGUID(nNodo.GUID)
      If rowDoc IsNot Nothing Then
         ' BUG 48.022 - 19/06/2018
         ' | Eliminazione preventiva degli allegati esterni
         Dim rowsExternal() As docFTEsternoRow = rowDoc.GetdocFTEsternoRows()
         ' External attachment rows of the document are deleted before the document row itself.
         If rowsExternal IsNot Nothing AndAlso rowsExternal.Length > 0 Then
            For Each rowExternal As docFTEsternoRow In rowsExternal
               rowExternal.Delete()
            Next
         End If
         rowDoc.Delete()
      End If

   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub priVisibleNodes(lsRisultato As IList(Of clNodoFT), col As TreeNodeCollection)

      ' Collects nodes in tree order. An HID node is skipped together with its whole subtree.
      If lsRisultato Is Nothing OrElse col Is Nothing Then Exit Sub

      For Each nodo As clNodoFT In col
         If nodo.Stato <> "HID" Then
            lsRisultato.Add(nodo)
            priVisibleNodes(lsRisultato, nodo.Nodes)
         End If
      Next

   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro: usare priGenerateRecoredSelectionFormula")>
   Private Function priGetRecordSelectionFormula(sReportClassName As String) As String

      Dim sBuilderFormula As StringBuilder = Nothing

      Try

         ' | Recupera le FT visibili
         Dim lsRecordVisibili As New List(Of clNodoFT)(15)
         ' Applies the same report filters as priGenerateRecordSelectionFormula, but to visible
         ' tree nodes, so hidden nodes and their descendants are left out. Errors give an empty
         ' string without logging.
         priVisibleNodes(lsRecordVisibili, tvStruttura.Nodes)

         ' | Applica i filtri al selettore
         Dim bShortFT As Boolean = sReportClassName.Contains(".short")
         Dim bIncludeCustom As Boolean = sReportClassName.Contains(".custom")
         Dim bCapitoliOnly As Boolean = sReportClassName.Contains(".cap")

         ' | Generazione della formula
         For Each nodo As clNodoFT In lsRecordVisibili
            ' | Filtro @bShortFT: esclude i nodi short o short + custom
            If Not bShortFT OrElse Not (nodo.GroupName = "FT1" Or nodo.GroupName = "FT2" Or nodo.GroupName = "FT3") Then
               ' | Filtro @bIncludeCustom: esclude i documenti interni di sistema
               If Not bIncludeCustom OrElse Not nodo.IsSistema Then
                  ' | Filtro @bCapitoliOnly: solo i capitoli
                  If Not bCapitoliOnly OrElse nodo.IsCapitolo Then
                     If sBuilderFormula Is Nothing Then
                        sBuilderFormula = New StringBuilder(&H400)
                     Else
                        sBuilderFormula.Append(" OR ")
                     End If
                     sBuilderFormula.Append(" {FascicoloTecnico.GUID} = '")
                     sBuilderFormula.Append(nodo.GUID.ToString())
                     sBuilderFormula.Append("' ")
                  End If
               End If
            End If
         Next

      Catch exFormula As Exception

         sBuilderFormula = Nothing

      End Try

      If sBuilderFormula IsNot Nothing Then
         Return sBuilderFormula.ToString()
      End If

      Return String.Empty

   End Function

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub tvStruttura_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs)

      Try
         If e.Node IsNot Nothing Then

            Dim nodoSelezionato As clNodoFT = CType(e.Node(), clNodoFT)
            Dim dtFT As cemfuDataSet.FascicoloTecnicoDataTable = CType(ConsumerDataSource, cemfuDataSet).FascicoloTecnico

            ' Nodes added in the tree have no row until they are first selected. The row is then
            ' created from the node's values and bound to the selected collection, while NodoSX
            ' and NodoDX wait for priSetDS.
            Dim rowDocument As FascicoloTecnicoRow = dtFT.FindByGUID(nodoSelezionato.GUID)

            If rowDocument Is Nothing Then

               ' Inserimento documento su db
               rowDocument = dtFT.NewFascicoloTecnicoRow()

               ' Proprieta ddocumento
               rowDocument.GUID = nodoSelezionato.GUID
               rowDocument.SetGUIDP_MacchinaNull()

               rowDocument.Tipo = nodoSelezionato.GroupName
               If SelectedCollection Is Nothing Then
                  rowDocument.SetGUIDP_RaccoltaNull()
               Else
                  rowDocument.GUIDP_Raccolta = SelectedCollection.GUID
               End If
               If String.IsNullOrEmpty(nodoSelezionato.CI) Then
                  rowDocument.SetCINull()
               Else
                  rowDocument.CI = nodoSelezionato.CI
               End If

               If String.IsNullOrEmpty(nodoSelezionato.Title) Then
                  rowDocument.SetTitoloNull()
               Else
                  rowDocument.Titolo = nodoSelezionato.Title
               End If

               If String.IsNullOrEmpty(nodoSelezionato.Stato) Then
                  rowDocument.SetStatoNull()
               Else
                  rowDocument.Stato = nodoSelezionato.Stato
               End If

               If Not String.IsNullOrEmpty(nodoSelezionato.DS) Then rowDocument.DS = nodoSelezionato.DS

               ' Localisation uses the uppercased UI language, or IT when none is set.
               If String.IsNullOrEmpty(BaseApp.Localisation) Then rowDocument.Localizzazione = "IT" Else rowDocument.Localizzazione = BaseApp.Localisation.ToUpperInvariant()
               dtFT.AddFascicoloTecnicoRow(rowDocument)

            End If

            ' Shows the row in the detail panel and updates the bar state.
            SelectedDocument = rowDocument

         Else

            SelectedDocument = Nothing

         End If

      Catch ex As Exception

         BaseApp.Current.GlobalLogger.Append(ex)

      End Try

   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub frmFTModelli_eOKClicked(sender As Object, e As frmToolFT.eOKClickedCancelEventArgs)

      ' Inserts a copy of the template node chosen in the templates window, relative to the
      ' selected node.
      If frmFTModelli Is Nothing OrElse e.Nodo Is Nothing Then Exit Sub

      Dim nodoSelezionato As clNodoFT = CType(tvStruttura.SelectedNode, clNodoFT)
      If nodoSelezionato IsNot Nothing Then

         ' Dentro appends as last child, Dopo and Prima insert next to the selected node among its
         ' siblings, and InFondo appends at the end of the root list.
         Select Case e.Posizione

            Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Dentro

               nodoSelezionato.Nodes.Add(e.Nodo.DuplicateNode())

            Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Dopo

               Dim nodoPadre As clNodoFT = nodoSelezionato.Parent
               If nodoPadre Is Nothing Then
                  tvStruttura.Nodes.Insert(nodoSelezionato.Index + 1, e.Nodo.DuplicateNode())
               Else
                  nodoPadre.Nodes.Insert(nodoSelezionato.Index + 1, e.Nodo.DuplicateNode())
               End If

            Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Prima

               Dim nodoPadre As clNodoFT = nodoSelezionato.Parent
               If nodoPadre Is Nothing Then
                  tvStruttura.Nodes.Insert(nodoSelezionato.Index, e.Nodo.DuplicateNode())
               Else
                  nodoPadre.Nodes.Insert(nodoSelezionato.Index, e.Nodo.DuplicateNode())
               End If

            Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.InFondo

               tvStruttura.Nodes.Add(e.Nodo.DuplicateNode())

         End Select

         ' | Imposta modificato
         IsTreeModi = True
      Else

         ' With no selection, the copy goes at the end of the root list.
         tvStruttura.Nodes.Add(e.Nodo.DuplicateNode())

         ' | Imposta modificato
         IsTreeModi = True
      End If


   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub frmFTModelli_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
      ' A user close only hides the window, so FTModelliForm keeps reusing the same instance;
      ' closes for other reasons go ahead.
      If frmFTModelli IsNot Nothing AndAlso e.CloseReason = CloseReason.UserClosing Then
         e.Cancel = True
         ' | Imposta non visibile
         FTModelliForm.Hide()
      End If
   End Sub

   <Obsolete("Funzione deprecatata che sara' rimossa in futuro")>
   Private Sub frmDocFT2Raccolta_FormClosing_Deprecated(sender As Object, e As FormClosingEventArgs)

      ' Detaches the templates window, closes it if visible and drops the reference. The handler
      ' then removes itself, since it was attached when the window was created.
      If Not frmFTModelli Is Nothing Then
         RemoveHandler frmFTModelli.eOKClicked, AddressOf Me.frmFTModelli_eOKClicked
         RemoveHandler frmFTModelli.FormClosing, AddressOf Me.frmFTModelli_FormClosing
         If FTModelliForm.Visible Then FTModelliForm.Close()
         frmFTModelli = Nothing
      End If

      RemoveHandler Me.FormClosing, AddressOf Me.frmDocFT2Raccolta_FormClosing_Deprecated

   End Sub

#End Region


#End Region

#End Region


End Class
End Namespace
