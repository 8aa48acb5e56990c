' Maintains a tree of chapters and hazards stored in the norPericolo table, showing one collection
' (GruppoTematico) at a time so the user can edit, reorder, copy, delete and retype its nodes.
' Loading filters the rows by language and by the collection selected in the combo, sorts them by
' NodoSX, and rebuilds parent and child links with a stack of open ancestors. Saving walks the
' tree depth first and writes NodoSX/NodoDX interval numbers and the node fields back into the
' rows. Most edits change only the clNodoPericolo nodes and set IsTreeModi; priSetDS copies the
' tree into rows before each update and whenever the collection changes, while notes, deletions
' and bulk changes also touch rows directly. Selecting a node sets SelectedNode, which finds its
' row and raises SelectedPericoloChanged to refill the detail toolbars and the note editor.
' Checked nodes are tracked by GUID and are the targets of bulk type, state and collection
' changes.
#Region " Imports "

Imports System.ComponentModel
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.WinManager

#End Region

<CALVIVANWindow("norPericolo.doc", False)>
Partial Public Class frmDocPericolo : Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc : Implements ISupportsEdit

#Region " Types "

    ''' <summary>
    ''' Events 
    ''' </summary>
    Public Custom Event SelectedPericoloChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            ' Handlers live in the form's shared EventHandlerList under the
            ' "SelectedPericoloChanged" key rather than in a field; the first subscriber is added
            ' through the list, and later ones are combined into the delegate already stored
            ' there.
            Dim handler As EventHandler(Of EventArgs) = DirectCast(MyBase.Events("SelectedPericoloChanged"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                MyBase.Events.AddHandler("SelectedPericoloChanged", value)
                Return
            End If
            MyBase.Events("SelectedPericoloChanged") = DirectCast(System.Delegate.Combine(handler, value), EventHandler(Of EventArgs))
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            ' Removal mirrors the add: with no stored delegate the list's own removal is called,
            ' otherwise the stored delegate is rebuilt with Delegate.Remove, which yields Nothing
            ' once the last handler is gone.
            Dim handler As EventHandler(Of EventArgs) = DirectCast(MyBase.Events("SelectedPericoloChanged"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                MyBase.Events.RemoveHandler("SelectedPericoloChanged", value)
                Return
            End If
            MyBase.Events("SelectedPericoloChanged") = DirectCast(System.Delegate.Remove(handler, value), EventHandler(Of EventArgs))
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' The combined delegate is read at raise time, so with no subscriber nothing is
            ' invoked.
            Dim handler As EventHandler(Of EventArgs) = DirectCast(MyBase.Events("SelectedPericoloChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#End Region

#Region " Declarations "

    ''' <summary>
    ''' Nodes whose check box is ticked, keyed by GUID so each node appears once. The AfterCheck
    ''' handler fills and empties it, a collection switch clears it, bulk type, state and collection
    ''' changes target it, and priDelCheck uses it to block deletion of anything but the selected
    ''' node.
    ''' </summary>
    Private dicCheckedNodes As New Dictionary(Of Guid, clNodoPericolo)
    ''' <summary>
    ''' Clipboard filled by Copy; Paste adds a new duplicate of it each time, so one copy can be
    ''' pasted repeatedly.
    ''' </summary>
    Private nNodoClipboard As clNodoPericolo
    ''' <summary>
    ''' Ratio of the title box width to the title bar width, taken in the constructor; a 300 pixel
    ''' box on a 600 pixel bar gives 0.5.
    ''' </summary>
    Private snPercentToolBar As Single = 0
    ''' <summary>
    ''' Editor for a hazard's DS note; it is created with the form but only docked into panEditor by
    ''' the Load handler.
    ''' </summary>
    Private rtfEditorNote As New rtfEditor
    ''' <summary>
    ''' Tool window for adding several nodes at once; created on first use and hidden rather than
    ''' closed when the user closes it, so the same instance keeps raising eOKClicked.
    ''' </summary>
    Private WithEvents frmTool As frmToolAggiungi
    ''' <summary>
    ''' Localised name of the default collection, given to rows with no GruppoTematico and to new
    ''' nodes when the combo has no usable selection.
    ''' </summary>
    Private sRaccoltaDefault As String
    ''' <summary>
    ''' In-memory list of collection names with CI as its non-null unique primary key; it feeds the
    ''' collection combo through bsRiepilogoRaccolte and lets Rows.Find detect a name that already
    ''' exists.
    ''' </summary>
    Private tableRiepilogoRaccolte As DataTable
    ''' <summary>
    ''' Binding sources and combos built in InitializeMoreComponent; each combo is wrapped in a
    ''' ToolStripControlHost so it can sit on a toolbar.
    ''' </summary>
    Protected bsRiepilogoRaccolte As BindingSource
    Protected comRaccolta As ucComboBox
    Protected itmRaccoltaContainer As ToolStripControlHost
    Protected bsLocaleTipo As BindingSource
    Protected comTipo As ucComboBox
    Protected itmTipoContainer As ToolStripControlHost
    Protected bsLocaleStato As BindingSource
    Protected comStato As ucComboBox
    Protected itmStatoContainer As ToolStripControlHost
    ''' <summary>
    ''' Cached minimum authorization, resolved once by AutorizzazioneMinimaRichiesta.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
#End Region

#Region " Init "

    ''' <summary>
    ''' Init for this object
    ''' </summary>
    Public Overrides Function Init() As Boolean

        ' Every row lookup in this form casts ConsumerDataSource to cemfuDataSet, so the typed
        ' dataset has to be assigned here.
        MyBase.ConsumerDataSource = New cemfuDataSet

        ' The report language is the lowercased localisation, e.g. "EN" becomes "en", or "it" when
        ' no localisation is set.
        ReportManager = New Macchine.Reports.clReportMan(DataMemberTable, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        ' The handler builds the record selection formula before each report and is detached again
        ' in FormClosed.
        AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        ReportManager.InitAutorizzazioni(11934, 11935, AutorizzazioneUtente)

        ' Returns whatever the base initialisation reports.
        Return MyBase.Init()

    End Function

#Region " ActivateWithParameters "

    ''' <summary>
    ''' Seleziona nella struttura il nodo indicato nei parametri di apertura.
    ''' </summary>
    ''' <param name="args"></param>
    ''' <returns></returns>
    Public Overrides Function ActivateWithParameters(ByVal args As Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Boolean
        ' The tree is searched only when isSync is set and the parameters hold a non-empty Guid
        ' under the RefreshDocument key. Node names are the row GUID strings set in priGetDS, so
        ' Find with searchAllChildren locates the node at any depth.
        Dim oParam As Object = Nothing
        Try
            If isSync Then
                If (DirectCast(args, Framework.UI.FormManager.Events.OpenFormEventArgs).Parameters.TryGetValue(Framework.UI.FormManager.Enums.enDefaultParameters.RefreshDocument.ToString, oParam)) AndAlso (oParam IsNot Nothing) AndAlso (TypeOf (oParam) Is Guid) Then
                    Dim guidTarget As Guid = DirectCast(oParam, Guid)
                    If guidTarget <> Guid.Empty Then
                        Using New clWaitCursor
                            Dim matches As TreeNode() = tvStruttura.Nodes.Find(guidTarget.ToString, True)
                            ' Each match is expanded, scrolled into view and selected in turn, so
                            ' with several matches the last one stays selected; each selection
                            ' goes through AfterSelect and updates SelectedNode.
                            For Each matched As TreeNode In matches
                                If matched IsNot Nothing Then
                                    matched.Expand()
                                    matched.EnsureVisible()
                                    tvStruttura.SelectedNode = matched
                                End If
                            Next
                        End Using
                    End If

                End If
            End If
        Catch ex As Exception
            ' Failures are only logged; the method returns False on every path.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return False
    End Function

#End Region

#End Region

#Region " Properties "

    ''' <summary>
    ''' Fixed factory configuration name, with the data path taken from the application's directory.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return ("cemfu.sqlclient")
        End Get
    End Property
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Table name used as the data member and handed to the report manager created in Init.
    ''' </summary>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "norPericolo"
        End Get
    End Property
    ''' <summary>
    ''' Window caption and tab caption share the same localised title.
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = BaseApp.GetString("Gestione pericoli")
        MyBase.Text = sTitle
        MyBase.TabText = sTitle
    End Sub
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The unsaved-changes prompt and the save errors go through the event manager and return its
    ''' Boolean result as is; a DBConcurrencyException gets its own event, apart from the other
    ''' update errors and from a call with no exception.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(11950)
    End Function
    Protected Overrides Function proErrUpdateItem(ByVal ex As System.Exception) As Boolean
        ' Gestione errori durante il salvataggio
        If ex Is Nothing Then
            ' Errore generico
            Return BaseApp.Current.EventMan.Generate(11945)
        ElseIf TypeOf (ex) Is DBConcurrencyException Then
            ' Errore concorrenza
            Return BaseApp.Current.EventMan.Generate(11947, ex)
        Else
            ' Errore update
            Return BaseApp.Current.EventMan.Generate(11946, ex)
        End If
    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As Framework.Users.clAutorizzazioneUtente
        Get
            ' Memorizza l'autorizzazione minima richiesta in questo oggetto
            ' per velocizzare il controllo durante le abilitazioni
            If cAutMin Is Nothing Then
                cAutMin = clUtente.LibreriaAutorizzazioni(11905)
            End If
            ' If the library has no entry for the id, the base class's minimum is cached instead,
            ' so the library is not asked again on later reads.
            If (cAutMin Is Nothing) Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return cAutMin
        End Get
    End Property
    Public Overrides Function GeneraMostraErrore() As Framework.Users.enAutorizzazioneElevata
        ' Only when the minimum is the library entry fetched above does the form ask for
        ' authorization from another user; any other minimum keeps the base behaviour.
        Select Case (AutorizzazioneMinimaRichiesta.ID)
            Case 11905
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString)
            Case Else
                Return MyBase.GeneraMostraErrore()
        End Select
    End Function
    Public Overrides Function ControllaCondizioni() As Boolean
        ' The form's conditions hold only when the event manager's database revision check passes.
        Return (BaseApp.Current.EventMan.DBRevisionCheck(32))
    End Function
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property EnableControls As Boolean
        Set(ByVal Value As Boolean)
            ' System nodes keep code and title read-only even with editing enabled, while the
            ' structure and type bars and the note editor follow Value alone; Value True on a SYS
            ' node leaves both text boxes read-only and both bars enabled.
            Dim boSys As Boolean = False
            If (SelectedNode IsNot Nothing) Then
                boSys = SelectedNode.IsSYS
            End If
            boEnableControls = Value
            txtTitolo.ReadOnly = boSys Or Not (Value)
            txtCodice.ReadOnly = boSys Or Not (Value)
            barStruttura.Enabled = Value
            barTipo.Enabled = Value
            rtfEditorNote.ReadOnlyText = Not (Value)
        End Set
        Get
            Return boEnableControls
        End Get
    End Property
    ''' <summary>
    ''' For one particular authorization the form is first fully enabled and then the code and title
    ''' boxes and the structure and type bars are locked again, which leaves only the note editor
    ''' writable; every other authorization uses the base logic.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        If Me.AutorizzazioneUtente.ID = 11954 Then
            Me.EnableControls = True
            Me.txtTitolo.ReadOnly = True
            Me.txtCodice.ReadOnly = True
            Me.barStruttura.Enabled = False
            Me.barTipo.Enabled = False
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property isNew() As Boolean
        Get
            ' Any Parameters object, even an empty one, makes the form count as existing; only a
            ' form opened without parameters reports new. The setter still passes the value to the
            ' base.
            Dim boNew As Boolean = True
            If Me.Parameters IsNot Nothing Then
                boNew = False
            End If
            Return (boNew)
        End Get
        Set(ByVal Value As Boolean)
            MyBase.isNew = Value
        End Set
    End Property
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property isModi() As Boolean
        Get
            ' Pending changes are the base flag or the tree flag, so tree edits not yet copied
            ' into rows still count as unsaved.
            Return (MyBase.isModi Or Me.IsTreeModi)
        End Get
        Protected Set(ByVal Value As Boolean)
            MyBase.isModi = Value
        End Set
    End Property
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property IsTreeModi() As Boolean
        Get
            Return boIsTreeModi
        End Get
        Private Set(ByVal value As Boolean)
            ' The change delegate fires only on a real transition, so the many True assignments
            ' after each edit notify once until a save or reload resets the flag.
            If (value <> boIsTreeModi) Then
                boIsTreeModi = value
                If (IsModiChangedDelegate IsNot Nothing) Then
                    IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
    Private boEnableControls As Boolean = True
    Private boIsTreeModi As Boolean = False

    ''' <summary>
    ''' Nodo Selezionato nella Struttura
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedNode As clNodoPericolo
        Get
            Return Me.nSelectedNode
        End Get
        Protected Set(ByVal value As clNodoPericolo)
            ' The row is found by the node's GUID; a node that priSetDS has not yet written has no
            ' row, so SelectedPericolo becomes Nothing and the detail area is hidden.
            Me.nSelectedNode = value
            If value Is Nothing Then
                Me.SelectedPericolo = Nothing
            Else
                Me.SelectedPericolo = DirectCast(ConsumerDataSource, cemfuDataSet).norPericolo.FindByGUID(value.GUID)
            End If
        End Set
    End Property
    Private nSelectedNode As clNodoPericolo
    ''' <summary>
    ''' Locazione Selezionata
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedPericolo As cemfuDataSet.norPericoloRow
        Get
            Return Me.rowSelectedPericolo
        End Get
        Protected Set(ByVal Value As cemfuDataSet.norPericoloRow)
            ' Reference comparison: assigning the same row again raises nothing, while a different
            ' row or Nothing raises SelectedPericoloChanged.
            If (Value Is rowSelectedPericolo) = False Then
                rowSelectedPericolo = Value
                OnSelectedPericoloChanged()
            End If
        End Set
    End Property
    Private rowSelectedPericolo As cemfuDataSet.norPericoloRow

    ''' <summary>
    ''' Undo, redo, select all and properties are reported as unavailable; cut, copy, paste and
    ''' delete are the edit commands that act on the tree.
    ''' </summary>
    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return (False)
        End Get
    End Property
    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return (False)
        End Get
    End Property
    Public Sub Undo() Implements ISupportsEdit.Undo
    End Sub
    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return (False)
        End Get
    End Property
    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return (False)
        End Get
    End Property
    Public Sub Redo() Implements ISupportsEdit.Redo
    End Sub

    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            ' Cut is available exactly when Delete is, and runs Copy then Delete, so each step
            ' makes its own authorization check and Delete still asks for confirmation.
            Return (CanDelete)
        End Get
    End Property
    Public Sub Cut() Implements ISupportsEdit.Cut
        Copy() : Delete()
    End Sub
    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            ' Copy needs the tree to have focus and a node to be selected.
            Return (tvStruttura.Focused And Me.SelectedNode IsNot Nothing)
        End Get
    End Property
    Public Sub Copy() Implements ISupportsEdit.Copy
        If Me.SelectedNode IsNot Nothing Then
            Dim cAuth As clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim cAut As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(11975)
            ' Copy and paste require the user's authorization to be exactly the library entry, not
            ' just any other one; otherwise its event is shown and the clipboard is left
            ' unchanged.
            If (cAuth.ID = cAut.ID) = False Then
                BaseApp.Current.EventMan.Generate(cAut.ID, cAut, clUtente.CurrentUser.ToString)
                BaseApp.Current.EventMan.Display()
            Else
                ' The clipboard keeps the result of DuplicateNode rather than the selected node
                ' itself.
                nNodoClipboard = Me.SelectedNode.DuplicateNode
            End If
        End If
    End Sub
    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            ' Paste is refused while controls are disabled, and otherwise needs tree focus and
            ' something in the clipboard.
            If (Me.EnableControls = False) Then
                Return (False)
            End If
            Return (tvStruttura.Focused And nNodoClipboard IsNot Nothing)
        End Get
    End Property
    Public Sub Paste() Implements ISupportsEdit.Paste
        If nNodoClipboard IsNot Nothing Then
            Dim cAuth As clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim cAut As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(11975)
            If (cAuth.ID = cAut.ID) = False Then
                BaseApp.Current.EventMan.Generate(cAut.ID, cAut, clUtente.CurrentUser.ToString)
                BaseApp.Current.EventMan.Display()
            Else

                ' The pasted copy receives the name of the collection selected in the combo; with
                ' no DataRowView selected it receives an empty string, unlike AggiungiNodo, which
                ' falls back to the default collection.
                Dim sGruppo As String = String.Empty
                Dim oGruppo As Object
                Dim drRaccolta As DataRow
                If Me.comRaccolta.SelectedItem IsNot Nothing Then
                    oGruppo = Me.comRaccolta.SelectedItem
                    If oGruppo IsNot Nothing AndAlso TypeOf oGruppo Is DataRowView Then
                        drRaccolta = DirectCast(oGruppo, DataRowView).Row
                        sGruppo = If(drRaccolta.IsNull("CI"), String.Empty, drRaccolta.Item("CI").ToString.Trim)

                    End If
                End If
                ' The copy becomes the last child of the selected node, or a new root when nothing
                ' is selected; only the tree changes here and the rows follow on the next
                ' priSetDS.
                If Me.SelectedNode IsNot Nothing Then
                    Me.SelectedNode.Nodes.Add(nNodoClipboard.DuplicateNode(sGruppo))
                Else
                    Me.tvStruttura.Nodes.Add(nNodoClipboard.DuplicateNode(sGruppo))
                End If
                Me.IsTreeModi = True
            End If
        End If
    End Sub
    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return (False)
        End Get
    End Property
    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
    End Sub
    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            If (Me.EnableControls = False) Then
                Return (False)
            End If
            ' Deletion is refused for system and locked nodes, while controls are disabled, or
            ' without tree focus; system descendants are checked later by priDelCheck.
            Return (tvStruttura.Focused And Me.SelectedNode IsNot Nothing AndAlso Me.SelectedNode.IsSYS = False AndAlso Me.SelectedNode.IsLocked = False)
        End Get
    End Property
    Public Sub Delete() Implements ISupportsEdit.Delete
        If Me.SelectedNode IsNot Nothing Then
            ' priDelCheck has already generated the event explaining the refusal, so only Display
            ' is needed before returning.
            If (priDelCheck()) = False Then
                BaseApp.Current.EventMan.Display()
                Return
            End If
            ' Starts at No, so a confirmation event that is not generated cancels the deletion.
            Dim iResult As enMsgBoxResult = enMsgBoxResult.No
            If BaseApp.Current.EventMan.Generate(11970, Me.SelectedNode.Text) Then
                iResult = BaseApp.Current.EventMan.Display()
            End If
            If iResult = enMsgBoxResult.Yes Then
                ' The rows of the whole branch are deleted before the node leaves the tree,
                ' because priDelNodeDS walks the node's children to find them.
                priDelNodeDS(SelectedNode)
                SelectedNode.Remove()
                ' SelectedNode is resynchronised from whatever node the TreeView now has selected,
                ' or cleared when it has none.
                Me.SelectedNode = If(Me.tvStruttura.SelectedNode Is Nothing, Nothing, DirectCast(Me.tvStruttura.SelectedNode, clNodoPericolo))
                Me.IsTreeModi = True
            End If
        End If
    End Sub

    Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            Return (False)
        End Get
    End Property
    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        MessageBox.Show(Me, Me.SelectedNode.Text, "Proprietà")
    End Sub

#Region " Events / Delegate Handlers "

    ''' <summary>
    ''' Eventi 
    ''' </summary>
    Protected Friend Sub OnSelectedPericoloChanged()
        ' The event is raised only when a delegate is stored under its key.
        If (Me.Events("SelectedPericoloChanged") IsNot Nothing) Then
            RaiseEvent SelectedPericoloChanged(Me, EventArgs.Empty)
        End If
    End Sub


#End Region

#End Region

#Region " Methods & Functions "

    ''' <summary>
    ''' Aggiunge nodo all'interno della struttura.
    ''' </summary>
    Public Function AggiungiNodo(ByVal iQta As Integer, _
                               ByVal boCapitolo As Boolean, _
                               ByVal iPos As frmToolAggiungi.eOKClickedEventArgs.enPosizione, _
                               ByVal iTipoNumerazione As Jallavik.Macchine.Core.UI.enTipoNumerazione) As Boolean
        ' Adds iQta chapter or hazard nodes relative to the tree selection. nParent receives the
        ' new nodes and nSelected is the reference node whose InnerIndex and InnerIndexCopy seed
        ' their numbering.
        Dim nParent As clNodoPericolo = Nothing
        Dim nSelected As clNodoPericolo = Nothing
        Dim iIndex As Integer = 0
        Dim iIndexCopy As Integer = 0
        Dim iIndexPrima As Integer = 0

        ' Without a selection no position except InFondo has an anchor, so the position becomes
        ' InFondo and the nodes are appended at the root.
        If iPos <> frmToolAggiungi.eOKClickedEventArgs.enPosizione.InFondo AndAlso tvStruttura.SelectedNode Is Nothing Then
            iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.InFondo
        End If

        Select Case iPos
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                ' Dentro: new nodes become the last children of the selected node, and its current
                ' last child, if any, is the numbering reference.
                nParent = TryCast(tvStruttura.SelectedNode, clNodoPericolo)
                If nParent IsNot Nothing _
                    AndAlso nParent.GetNodeCount(False) > 0 Then
                    nSelected = TryCast(nParent.Nodes.Item(nParent.Nodes.Count - 1), clNodoPericolo)
                End If
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo
                ' Dopo on a child node: when it is its parent's last child, appending inside the
                ' parent gives the same place, so the position switches to Dentro with the
                ' selected node kept as reference. Root nodes keep Dopo with nParent left as
                ' Nothing.
                nSelected = TryCast(tvStruttura.SelectedNode, clNodoPericolo)
                If nSelected IsNot Nothing AndAlso nSelected.Parent IsNot Nothing Then
                    nParent = nSelected.Parent
                    If nParent.LastNode Is nSelected Then
                        iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                    End If
                End If
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima
                nSelected = TryCast(tvStruttura.SelectedNode, clNodoPericolo)
                If nSelected IsNot Nothing Then
                    ' The new nodes go in at the selected node's index, just before it.
                    ' With a previous sibling, that sibling becomes the reference for
                    ' numbering. Without one, the selected node is the reference.
                    iIndexPrima = nSelected.Index
                    If nSelected.PrevNode IsNot Nothing Then
                        nSelected = CType(nSelected.PrevNode, clNodoPericolo)
                    End If
                    ' The parent comes from whichever node ended up as reference; siblings share
                    ' it, so the insertion happens in the selected node's own list either way.
                    If nSelected.Parent IsNot Nothing Then
                        nParent = nSelected.Parent
                    End If
                End If
            Case Else
                ' InFondo: the last root node, if any, is the reference.
                If tvStruttura.GetNodeCount(False) > 0 Then
                    nSelected = TryCast(tvStruttura.Nodes.Item(tvStruttura.Nodes.Count - 1), clNodoPericolo)
                End If
        End Select

        If nSelected IsNot Nothing Then
            ' Without a reference both counters start at 0. A reference with InnerIndexCopy 0
            ' counts as 1, so copies placed after an original are numbered from 2.
            iIndex = nSelected.InnerIndex
            iIndexCopy = nSelected.InnerIndexCopy
            If iIndexCopy = 0 Then iIndexCopy = 1
        End If

        For iAdd As Integer = 1 To iQta

            ' Each pass builds a node with a new GUID; CAP is stored for a chapter and PER for a
            ' hazard, and the icon follows from that group.
            Dim nNew As New clNodoPericolo
            nNew.GroupName = If(boCapitolo, "CAP", "PER")
            nNew.TipoNumerazione = iTipoNumerazione
            nNew.GUID = Guid.NewGuid
            nNew.ImageIndex = nNew.SuggestedIconIndex
            nNew.SelectedImageIndex = nNew.ImageIndex

            ' The node joins the collection selected in the combo; with no DataRowView selected,
            ' or a null CI, it gets the default collection name.
            Dim stmp As String = sRaccoltaDefault
            If Me.comRaccolta.SelectedItem IsNot Nothing Then
                Dim o As Object = Me.comRaccolta.SelectedItem
                If o IsNot Nothing AndAlso TypeOf o Is DataRowView Then
                    Dim drView As DataRow = DirectCast(o, DataRowView).Row
                    stmp = If(drView.IsNull("CI"), sRaccoltaDefault, drView.Item("CI").ToString.Trim)
                End If
            End If
            nNew.GruppoTematico = stmp

            Select Case iPos

                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                    ' Dentro
                    nParent.Nodes.Add(nNew)
                    ' Dentro numbers the new children in sequence after the reference: reference
                    ' InnerIndex 3 with iQta 2 gives 4 and 5.
                    nNew.InnerIndex = iAdd + iIndex

                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo
                    ' Dopo
                    If nParent Is Nothing Then
                        ' Each node goes one slot further after the reference, so iQta 3 after a
                        ' node at index 2 lands at 3, 4 and 5 in order. All share the reference's
                        ' InnerIndex and take increasing copy numbers, e.g. 2, 3 and 4 from a
                        ' reference copy of 1.
                        tvStruttura.Nodes.Insert(nSelected.Index + iAdd, nNew)
                    Else
                        nParent.Nodes.Insert(nSelected.Index + iAdd, nNew)
                    End If
                    nNew.InnerIndex = iIndex
                    nNew.InnerIndexCopy = (iAdd + iIndexCopy)

                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima
                    ' Prima
                    If nParent Is Nothing Then
                        ' Nodes go in from the saved index and push the selected node right:
                        ' selected at 4 with iQta 2 puts the new nodes at 4 and 5 and the selected
                        ' node at 6. Numbering reuses the reference's InnerIndex with copy numbers
                        ' counted from it.
                        tvStruttura.Nodes.Insert(iIndexPrima + iAdd - 1, nNew)
                    Else
                        nParent.Nodes.Insert(iIndexPrima + iAdd - 1, nNew)
                    End If
                    nNew.InnerIndex = iIndex
                    nNew.InnerIndexCopy = (iAdd + iIndexCopy)

                Case Else
                    tvStruttura.Nodes.Add(nNew)
                    nNew.InnerIndex = iAdd + iIndex

            End Select

        Next
        ' Only the tree has changed; rows for the new nodes are created when priSetDS next runs.
        Me.IsTreeModi = True
    End Function

#Region " Raccolta "

    ''' <summary>
    ''' Aggiunge una raccolta
    ''' </summary>
    Public Function AggiungiRaccolta() As String
        ' Overload chain: without arguments the user is prompted for a name, and a default chapter
        ' node is created for the new collection.
        Return (AggiungiRaccolta(True))
    End Function
    ''' <summary>
    ''' Aggiunge una raccolta
    ''' </summary>
    Public Function AggiungiRaccolta(ByVal sNuovaRaccolta As String) As String
        ' A name passed in is added directly with a default chapter node, skipping the prompt, the
        ' semicolon removal and the duplicate prompt.
        Return (AggiungiRaccolta(sNuovaRaccolta, True))
    End Function
    ''' <summary>
    ''' Aggiunge una raccolta
    ''' </summary>
    Public Function AggiungiRaccolta(ByVal boNodoDefault As Boolean) As String
        ' Prompts for a name; the input is trimmed and semicolons removed before it is checked.
        Dim sNuovaRaccolta As String = frmGenericInputBox.ShowModal(BaseApp.GetString("Inserimento nuova raccolta"), _
                                                                    BaseApp.GetString("Inserisci un nome da assegnare alla nuova raccolta:"), _
                                                                    BaseApp.GetString("Nuova raccolta"), 255)
        sNuovaRaccolta = sNuovaRaccolta.Trim

        If Not String.IsNullOrEmpty(sNuovaRaccolta) Then
            ' remove any semicolons from the input string, used as delimiters for multiple files
            sNuovaRaccolta = sNuovaRaccolta.Replace(";", String.Empty)
            ' Rows.Find searches the CI primary key, so an existing name shows the duplicate event
            ' and returns an empty string. Example: entering "Zona;A" becomes "ZonaA" before the
            ' lookup.
            Dim drExist As DataRow = Me.tableRiepilogoRaccolte.Rows.Find(sNuovaRaccolta)
            If drExist IsNot Nothing Then
                If BaseApp.Current.EventMan.Generate(11927, sNuovaRaccolta) Then
                    BaseApp.Current.EventMan.Display()
                End If
                Return (String.Empty)
            End If
            Return (AggiungiRaccolta(sNuovaRaccolta, boNodoDefault))
        Else
            Return (String.Empty)
        End If
    End Function
    ''' <summary>
    ''' Aggiunge una raccolta
    ''' </summary>
    Public Function AggiungiRaccolta(ByVal sNuovaRaccolta As String, ByVal boNodoDefault As Boolean) As String
        ' Adds the name to the list table, adds a Move-to menu item tagged with it and switches
        ' the combo to it; returns the name, or an empty string when anything throws.
        Dim sRet As String = String.Empty
        Try
            If Not String.IsNullOrEmpty(sNuovaRaccolta) Then
                Dim rowNew As DataRow = Me.tableRiepilogoRaccolte.NewRow
                rowNew.Item("CI") = sNuovaRaccolta
                ' The unique CI column makes Rows.Add throw on a name already present, which ends
                ' in the catch and returns an empty string.
                Me.tableRiepilogoRaccolte.Rows.Add(rowNew)

                Dim tmpMenu As New ToolStripMenuItem(sNuovaRaccolta, Nothing, New EventHandler(AddressOf mnuToolsMoveToXXXRaccolta_Click), Me.mnuToolsMoveTo.Name + sNuovaRaccolta)
                tmpMenu.Tag = sNuovaRaccolta
                Me.mnuToolsMoveTo.DropDownItems.Add(tmpMenu)

                Me.IsTreeModi = True
                ' The new row is the last item, so selecting it switches to the new collection;
                ' that runs comRaccolta_SelectedIndexChanged, which writes the current tree into
                ' rows and rebuilds the tree from the new collection's rows, of which there are
                ' none yet.
                Me.comRaccolta.SelectedIndex = Me.comRaccolta.Items.Count - 1

                If boNodoDefault = True Then
                    ' The default chapter is created after the switch so it lands in the freshly
                    ' rebuilt tree, with InnerIndex 1 and a localised title naming the collection.
                    Dim nNew As New clNodoPericolo
                    nNew.GroupName = "CAP"
                    nNew.TipoNumerazione = CType(Nothing, enTipoNumerazione)
                    nNew.GUID = Guid.NewGuid
                    nNew.ImageIndex = nNew.SuggestedIconIndex
                    nNew.SelectedImageIndex = nNew.ImageIndex
                    nNew.GruppoTematico = sNuovaRaccolta
                    nNew.InnerIndex = 1
                    nNew.Title = BaseApp.GetStringFormat("Raccolta '{0}'", sNuovaRaccolta)
                    Me.tvStruttura.Nodes.Add(nNew)
                End If
            End If
            sRet = sNuovaRaccolta
        Catch ex As Exception
            sRet = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return (sRet)
    End Function

#End Region

    ''' <summary>
    ''' Spostamento del nodo.
    ''' </summary>
    ''' <param name="boIncremento">Valore falso per spostamento a sinistra o in alto o massimo livello.</param>
    ''' <param name="boLivello">Valore falso per spostamento in alto o in basso (livello).</param>
    ''' <remarks></remarks>
    Public Sub SpostaNodo(ByVal boIncremento As Boolean, ByVal boLivello As Boolean)
        ' A move builds a duplicate from the node, passing its GUID, inserts it at the target and
        ' removes the original, then selects the duplicate.
        If Me.SelectedNode IsNot Nothing Then
            Try
                Dim nNodoNew As clNodoPericolo = Me.SelectedNode.DuplicateNode(Me.SelectedNode.GUID)
                Dim iIndexDS As Integer = -1
                Dim iIndexDG As Integer = -1

                ' boLivello False moves the node up or down among its siblings; True changes its
                ' depth, into the following chapter or out to the parent's level.
                If boLivello = False Then
                    ' Spostamento Incremento o Decremento
                    Dim iNumNodes As Integer
                    If Me.SelectedNode.Parent Is Nothing Then
                        iNumNodes = tvStruttura.Nodes.Count - 1
                    Else
                        iNumNodes = Me.SelectedNode.Parent.Nodes.Count - 1
                    End If
                    ' Eseguibile solo se il nodo da spostare non è il primo o l'ultimo.
                    If boIncremento Then
                        ' Spostamento Incremento
                        iIndexDS = Me.SelectedNode.Index
                        ' Down: the copy goes in two places further on and the original at
                        ' iIndexDS is then removed. Example: siblings A, B, C with A selected:
                        ' inserting at 2 gives A, B, A', C, and removing index 0 leaves B, A', C.
                        If Me.SelectedNode.NextNode IsNot Nothing Then
                            If Me.SelectedNode.NextNode.NextNode IsNot Nothing Then
                                iIndexDG = Me.SelectedNode.NextNode.NextNode.Index
                            Else
                                iIndexDG = iIndexDS + 2
                            End If
                        End If
                    Else
                        ' Spostamento Decremento
                        iIndexDS = Me.SelectedNode.Index
                        ' Up: the copy goes in at the previous sibling's index, which pushes the
                        ' original one place right, hence iIndexDS + 1. Example: A, B, C with C
                        ' selected: inserting at 1 gives A, C', B, C, and removing index 3 leaves
                        ' A, C', B.
                        If Me.SelectedNode.PrevNode IsNot Nothing Then
                            iIndexDG = Me.SelectedNode.PrevNode.Index
                            iIndexDS = iIndexDS + 1
                        End If
                    End If
                    ' Se l'azione di spostamento può venire eseguita.
                    If iIndexDG >= 0 And iIndexDS >= 0 Then
                        ' Remove....insert...update riga dataset
                        Me.tvStruttura.SuspendLayout()
                        If Me.SelectedNode.Parent Is Nothing Then
                            Me.tvStruttura.Nodes.Insert(iIndexDG, nNodoNew)
                            Me.tvStruttura.Nodes.RemoveAt(iIndexDS)
                        Else
                            Me.SelectedNode.Parent.Nodes.Insert(iIndexDG, nNodoNew)
                            Me.SelectedNode.Parent.Nodes.RemoveAt(iIndexDS)
                        End If
                        Me.tvStruttura.SelectedNode = nNodoNew
                    End If
                    ' Runs whether or not a move happened; after a move the TreeView selection is
                    ' the copy, so SelectedNode follows it and its text is refreshed.
                    Me.SelectedNode = DirectCast(tvStruttura.SelectedNode, clNodoPericolo)
                    Me.SelectedNode.UpdateText()
                    Me.tvStruttura.Select()
                Else
                    ' Spostamento Livello
                    If boIncremento Then
                        ' Spostamento Incremento
                        iIndexDS = Me.SelectedNode.Index
                        ' Right: the following siblings are scanned for the first chapter, and the
                        ' node becomes that chapter's first child. Without a next sibling, or a
                        ' chapter among the following ones, iIndexDG stays -1 and nothing moves.
                        If Me.SelectedNode.NextNode IsNot Nothing Then
                            Dim boTrovato As Boolean = False
                            Dim nNodoSucc As clNodoPericolo = TryCast(Me.SelectedNode.NextNode, clNodoPericolo)
                            Do
                                If nNodoSucc Is Nothing Then
                                    boTrovato = True
                                ElseIf nNodoSucc.IsCapitolo = True Then
                                    iIndexDG = nNodoSucc.Index
                                    boTrovato = True
                                Else
                                    nNodoSucc = CType(nNodoSucc.NextNode, clNodoPericolo)
                                End If
                            Loop Until boTrovato = True
                        End If
                    Else
                        ' Spostamento Decremento
                        iIndexDS = Me.SelectedNode.Index
                        If Me.SelectedNode.Parent IsNot Nothing Then
                            ' Left: the node moves to its parent's level at the parent's own
                            ' index, i.e. just before the parent; a root node has no parent and
                            ' cannot move left.
                            iIndexDG = Me.SelectedNode.Parent.Index ' Eseguibile se il nodo non è parent
                        End If
                    End If
                    ' Se l'azione di spostamento può venire eseguita.
                    If iIndexDG >= 0 And iIndexDS >= 0 Then
                        ' Remove....insert...update riga dataset
                        Me.tvStruttura.SuspendLayout()
                        If boIncremento Then
                            If Me.SelectedNode.Parent Is Nothing Then
                                ' The copy is inserted into another node's children, so the
                                ' original's index in its own list is unchanged and it can be
                                ' removed at iIndexDS; the target chapter follows the node, so it
                                ' does not shift before the insert.
                                tvStruttura.Nodes.Item(iIndexDG).Nodes.Insert(0, nNodoNew)
                                tvStruttura.Nodes.RemoveAt(iIndexDS)
                            Else
                                Me.SelectedNode.Parent.Nodes.Item(iIndexDG).Nodes.Insert(0, nNodoNew)
                                Me.SelectedNode.Parent.Nodes.RemoveAt(iIndexDS)
                            End If
                        Else
                            If Me.SelectedNode.Parent IsNot Nothing Then ' Eseguibile se hai clickato su un parent...
                                If Me.SelectedNode.Parent.Parent Is Nothing Then
                                    tvStruttura.Nodes.Insert(iIndexDG, nNodoNew)
                                Else
                                    Me.SelectedNode.Parent.Parent.Nodes.Insert(iIndexDG, nNodoNew)
                                End If
                                Me.SelectedNode.Parent.Nodes.RemoveAt(iIndexDS)
                            End If
                        End If
                        Me.tvStruttura.SelectedNode = nNodoNew
                    End If
                    Me.SelectedNode = DirectCast(Me.tvStruttura.SelectedNode, clNodoPericolo)
                    Me.SelectedNode.UpdateText()
                    Me.tvStruttura.Select()
                End If
                ' Every call marks the tree modified, even when no move was possible.
                Me.IsTreeModi = True
            Catch ex As Exception
                Me.tvStruttura.ResumeLayout()
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                Me.tvStruttura.ResumeLayout()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Ottine il DS.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priGetDS()
        ' Rebuilds the tree from rows sorted by NodoSX then NodoDX. The stack holds the chain of
        ' open ancestors: a row whose NodoDX exceeds the top's NodoDX lies outside that node,
        ' which is popped; otherwise the row is the top's child and is pushed in turn.
        Try
            Me.tvStruttura.SuspendLayout()

            Dim stkTree As New Stack(Of clNodoPericolo)
            Dim oDS As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
            Dim nCurrentNode As clNodoPericolo = Nothing

            Dim boFound As Boolean = False
            For Each rowPer As cemfuDataSet.norPericoloRow In priFilterRows(oDS.norPericolo)
                nCurrentNode = New clNodoPericolo
                ' The node name is the GUID string, which ActivateWithParameters passes to
                ' Nodes.Find.
                nCurrentNode.Name = rowPer.GUID.ToString
                nCurrentNode.GUID = rowPer.GUID
                nCurrentNode.Value = rowPer.GUID
                If (rowPer.IsSYSNull = False) Then nCurrentNode.IsSYS = rowPer.SYS

                ' A null Tipo is treated as a chapter.
                If Not rowPer.IsTipoNull Then
                    nCurrentNode.GroupName = rowPer.Tipo
                Else
                    nCurrentNode.GroupName = "CAP"
                End If
                ' Only a CI flagged as customised is loaded into the node; otherwise the node
                ' keeps no CI and shows its computed index, which matches how priSetDS sets
                ' flCIPersonalizzato.
                If Not rowPer.IsCINull AndAlso Not rowPer.IsflCIPersonalizzatoNull AndAlso rowPer.flCIPersonalizzato Then
                    nCurrentNode.CI = rowPer.CI
                End If
                If Not rowPer.IsNodoDXNull Then nCurrentNode.NodoDX = rowPer.NodoDX
                If Not rowPer.IsNodoSXNull Then nCurrentNode.NodoSX = rowPer.NodoSX
                If Not rowPer.IsTitoloNull Then nCurrentNode.Title = rowPer.Titolo
                If Not rowPer.IsStatoNull Then
                    nCurrentNode.Stato = rowPer.Stato
                Else
                    nCurrentNode.Stato = String.Empty
                End If
                ' HID nodes are drawn struck out in grey; state changes later apply the same
                ' styling.
                If nCurrentNode.Stato = "HID" Then
                    nCurrentNode.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                    nCurrentNode.ForeColor = SystemColors.GrayText
                End If


                nCurrentNode.InnerIndex = rowPer.NumerazioneInterna
                nCurrentNode.InnerIndexCopy = rowPer.NumerazioneInternaCopia

                ' A numeric TipoNumerazione text is cast to the enum, while null or non-numeric
                ' text gives the enum's zero value; priSetDS writes the integer back as text, e.g.
                ' 2 as "2".
                If Not rowPer.IsTipoNumerazioneNull Then
                    If IsNumeric(rowPer.TipoNumerazione) Then
                        nCurrentNode.TipoNumerazione = CType(rowPer.TipoNumerazione, enTipoNumerazione)
                    Else
                        nCurrentNode.TipoNumerazione = CType(Nothing, enTipoNumerazione)
                    End If
                Else
                    nCurrentNode.TipoNumerazione = CType(Nothing, enTipoNumerazione)
                End If

                If Not rowPer.IsSeparatoreNull Then
                    nCurrentNode.Separator = rowPer.Separatore
                Else
                    nCurrentNode.Separator = "."
                End If
                nCurrentNode.ImageIndex = nCurrentNode.SuggestedIconIndex

                nCurrentNode.SelectedImageIndex = nCurrentNode.ImageIndex
                ' Rows without a collection are shown under the localised default collection name,
                ' and priSetDS then writes that name into them.
                If rowPer.IsGruppoTematicoNull Then
                    nCurrentNode.GruppoTematico = sRaccoltaDefault
                Else
                    nCurrentNode.GruppoTematico = rowPer.GruppoTematico
                End If

                boFound = False
                Do
                    ' An empty stack means the row starts a new root; after every node of the
                    ' previous root branch has been popped, the next root also arrives here.
                    If stkTree.Count = 0 Then

                        ' Nodo Primo
                        Me.tvStruttura.Nodes.Add(nCurrentNode)
                        stkTree.Push(nCurrentNode)
                        boFound = True

                    Else

                        ' Leggi ultimo inserito dallo stack

                        Dim nLastNode As clNodoPericolo = stkTree.Peek
                        ' Example with NodoSX,NodoDX pairs (1,6), (2,3), (4,5): (1,6) becomes a
                        ' root; 3 is not above 6, so (2,3) is its child and is pushed; 5 is above
                        ' 3, so (2,3) is popped, and 5 is not above 6, so (4,5) becomes a second
                        ' child of (1,6).
                        If (nCurrentNode.NodoDX > nLastNode.NodoDX) Then

                            ' estrai da cima dello stack,
                            ' il suo successore verrà istanziato
                            ' come suo fratello, perciò un suo simile...

                            stkTree.Pop()

                        Else

                            ' Lo cerchiamo padre, è il primo che
                            ' viene lavorato dopo il suo nodo figlio...
                            ' in quanto ordinati secondo NodoSX

                            nLastNode.Nodes.Add(nCurrentNode)
                            ' Viene inserito dentro di lui, quindi entra
                            ' nello stack.
                            stkTree.Push(nCurrentNode)
                            nCurrentNode.InnerIndex = nCurrentNode.InnerIndex
                            boFound = True

                        End If

                    End If

                Loop Until boFound

            Next

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.tvStruttura.ResumeLayout()
            ' The tree has just been built from the rows, so it counts as unmodified, even after a
            ' partial load that was logged.
            Me.IsTreeModi = False
        End Try
    End Sub

    ''' <summary>
    ''' Le righe da risalire che verranno filtrate tramite regole e differenziazione.
    ''' </summary>
    ''' <param name="table">Tabella da filtrare.</param>
    ''' <returns>Le righe da considerare.</returns>
    ''' <remarks></remarks>
    Private Function priFilterRows(ByVal table As cemfuDataSet.norPericoloDataTable) As cemfuDataSet.norPericoloRow()
        ' Builds a DataTable.Select filter: rows with Stato SHA are left out, the language must
        ' match and the selected collection narrows it further. Italian or no localisation also
        ' accepts rows without a language, and single quotes are doubled so values stay literal.
        ' Example for localisation "de" and collection "O'Hara": Stato <> 'SHA' AND Localizzazione
        ' = 'DE' AND GruppoTematico = 'O''Hara'.
        Dim strFilterClauses As String = " ( Stato <> 'SHA' ) "
        If String.IsNullOrEmpty(BaseApp.Localisation) _
            OrElse BaseApp.Localisation.ToUpperInvariant = "IT" Then
            strFilterClauses &= " AND ( Localizzazione = 'IT' or Localizzazione is null ) "
        ElseIf BaseApp.Localisation.ToUpperInvariant = "EN" Then
            strFilterClauses &= " AND ( Localizzazione = 'EN' ) "
        Else
            strFilterClauses &= (String.Format(" AND ( Localizzazione = '{0}' ) ", BaseApp.Localisation.ToUpperInvariant.Replace("'", "''")))
        End If

        If Me.comRaccolta.SelectedItem IsNot Nothing Then
            Dim o As Object = Me.comRaccolta.SelectedItem
            If o IsNot Nothing AndAlso TypeOf o Is DataRowView Then
                Dim drView As DataRow = DirectCast(o, DataRowView).Row
                Dim stmp As String = If(drView.IsNull("CI"), String.Empty, drView.Item("CI").ToString.Trim)
                If Not String.IsNullOrEmpty(stmp) Then
                    stmp = stmp.Replace("'", "''")
                    strFilterClauses &= (String.Format(" AND ( GruppoTematico = '{0}' )", stmp))
                End If
            End If
        End If

        ' Sorting by NodoSX then NodoDX puts every parent before its descendants, which the stack
        ' in priGetDS depends on.
        Return (DirectCast(table.Select(strFilterClauses, " NodoSX ASC, NodoDX ASC "), cemfuDataSet.norPericoloRow()))
    End Function

    ''' <summary>
    ''' Aggiorna il DS, con preliminari.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub priSetDS()
        ' Numbers the whole tree in one depth-first pass from a counter starting at 0, two values
        ' per node, so n nodes end at 2n. Only the selected collection is in the tree, so its
        ' numbering restarts at 1 and rows of other collections keep theirs.
        Dim oDS As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
        Dim iNodoDX As Integer = 0
        Dim iGruppo As Integer = 0
        For Each nCurrentNode As clNodoPericolo In tvStruttura.Nodes
            priSetDS(oDS, nCurrentNode, iNodoDX, iGruppo)
        Next
        Me.IsTreeModi = False
    End Sub

    ''' <summary>
    ''' Writes one node and its branch back to norPericolo as nested intervals: iNodo runs across the
    ''' whole tree (NodoSX on entry, NodoDX after the children) and iUltimoDX keeps the last NodoDX
    ''' written. A node without a row gets a new one in the working language. A CI typed on the node
    ''' is stored as customised, otherwise the computed index is stored.
    ''' </summary>
    Private Sub priSetDS(ByRef oDS As cemfuDataSet, ByRef nNodo As clNodoPericolo, ByRef iNodo As Integer, ByRef iUltimoDX As Integer)
        Dim boAddNode As Boolean = False
        Dim tabPer As cemfuDataSet.norPericoloDataTable = oDS.norPericolo
        Dim rowPer As cemfuDataSet.norPericoloRow = tabPer.FindByGUID(nNodo.GUID)

        ' A node without a row gets a new one for its GUID, marked non-system, in the upper-cased
        ' working language or IT; it joins the table only at the end, after its fields are set.
        If rowPer Is Nothing Then
            rowPer = tabPer.NewnorPericoloRow
            rowPer.GUID = nNodo.GUID
            rowPer.SYS = False
            If String.IsNullOrEmpty(BaseApp.Localisation) Then
                rowPer.Localizzazione = "IT"
            Else
                rowPer.Localizzazione = BaseApp.Localisation.ToUpperInvariant
            End If
            boAddNode = True
        End If

        ' Each field is written only when it differs, so rows whose values already match are left
        ' untouched.
        iNodo += 1
        If rowPer.IsNodoSXNull OrElse rowPer.NodoSX <> iNodo Then rowPer.NodoSX = iNodo
        If rowPer.IsTipoNull OrElse rowPer.Tipo <> nNodo.GroupName Then rowPer.Tipo = nNodo.GroupName
        If rowPer.IsSYSNull OrElse rowPer.SYS <> nNodo.IsSYS Then rowPer.SYS = nNodo.IsSYS

        ' A CI typed on the node is stored trimmed and flagged as customised; otherwise
        ' CompleteIndex is stored and the flag cleared. Either is cut to the column's MaxLength
        ' when one is set, e.g. a 12-character index in a 10-character column keeps its first 10.
        Dim boCIPersonalizzato As Boolean = Not String.IsNullOrEmpty(nNodo.CI)
        Dim sCI As String = If(boCIPersonalizzato, nNodo.CI.Trim, nNodo.CompleteIndex)
        If tabPer.CIColumn.MaxLength > 0 AndAlso sCI.Length > tabPer.CIColumn.MaxLength Then sCI = sCI.Substring(0, tabPer.CIColumn.MaxLength)
        If rowPer.IsCINull OrElse rowPer.CI <> sCI Then rowPer.CI = sCI
        If rowPer.IsflCIPersonalizzatoNull OrElse rowPer.flCIPersonalizzato <> boCIPersonalizzato Then rowPer.flCIPersonalizzato = boCIPersonalizzato

        If rowPer.IsTitoloNull OrElse rowPer.Titolo <> nNodo.Title Then rowPer.Titolo = nNodo.Title
        ' New rows take the numbering values unconditionally, since there is no earlier value to
        ' compare with.
        If boAddNode OrElse rowPer.NumerazioneInterna <> nNodo.InnerIndex Then rowPer.NumerazioneInterna = nNodo.InnerIndex
        If boAddNode OrElse rowPer.NumerazioneInternaCopia <> nNodo.InnerIndexCopy Then rowPer.NumerazioneInternaCopia = nNodo.InnerIndexCopy
        ' The enum is stored as its integer text, the form priGetDS reads back.
        Dim sTipoNumerazione As String = CStr(CInt(nNodo.TipoNumerazione))
        If rowPer.IsTipoNumerazioneNull OrElse rowPer.TipoNumerazione <> sTipoNumerazione Then rowPer.TipoNumerazione = sTipoNumerazione
        If rowPer.IsSeparatoreNull OrElse rowPer.Separatore <> nNodo.Separator Then rowPer.Separatore = nNodo.Separator
        If rowPer.IsGruppoTematicoNull OrElse rowPer.GruppoTematico <> nNodo.GruppoTematico Then rowPer.GruppoTematico = nNodo.GruppoTematico

        ' A node with no state is shown as CRE and stored so: the loading filter (Stato <> 'SHA') skips Null states
        Dim sStato As String = If(String.IsNullOrEmpty(nNodo.Stato), "CRE", nNodo.Stato)
        If rowPer.IsStatoNull OrElse rowPer.Stato <> sStato Then rowPer.Stato = sStato

        ' Children are written between the node's NodoSX and NodoDX, sharing the counter by
        ' reference.
        For Each nFiglio As clNodoPericolo In nNodo.Nodes
            priSetDS(oDS, nFiglio, iNodo, iUltimoDX)
        Next

        ' Example: a root with two leaf children gets root NodoSX 1, first child 2 and 3, second
        ' child 4 and 5, root NodoDX 6.
        iNodo += 1
        If rowPer.IsNodoDXNull OrElse rowPer.NodoDX <> iNodo Then rowPer.NodoDX = iNodo
        iUltimoDX = iNodo

        ' The new row is added last, with all its fields filled.
        If boAddNode Then tabPer.AddnorPericoloRow(rowPer)
    End Sub

    ''' <summary>
    ''' Check by Preliminaries, signal to user the result
    ''' </summary>
    Private Function priDelCheck() As Boolean
        ' Deletion needs exactly the library authorization; any other generates its event and
        ' fails. Generate is called without Display because Delete shows the event.
        Dim cAutTarget As clAutorizzazioneUtente = Me.AutorizzazioneUtente
        Dim cAutMinima As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(11975)
        If (cAutTarget.ID = cAutMinima.ID) = False Then
            BaseApp.Current.EventMan.Generate(cAutMinima.ID, cAutMinima, clUtente.CurrentUser.ToString)
            Return (False)
        End If
        ' With nodes checked, deletion goes ahead only when the single checked node is the
        ' selected one; one other node checked, or two or more, blocks it.
        If dicCheckedNodes.Keys.Count > 0 Then
            If (dicCheckedNodes.Keys.Count <> 1) OrElse ((dicCheckedNodes.Keys.Count = 1) AndAlso Not (dicCheckedNodes.ContainsValue(Me.SelectedNode))) Then
                ' Avoid delete from checked nodes, only from selected node
                BaseApp.Current.EventMan.Generate(11974)
                Return (False)
            End If
        End If
        ' Last, the selected branch must hold no system node at any depth.
        If (priDelCheck(Me.SelectedNode) = False) Then
            BaseApp.Current.EventMan.Generate(11976, Me.SelectedNode.Text)
            Return (False)
        End If
        Return (True)
    End Function

    ''' <summary>
    ''' Checks that the Node and its subnodes are not Sys.
    ''' </summary>
    Private Function priDelCheck(ByVal nNodo As clNodoPericolo) As Boolean
        ' Depth first: a SYS node anywhere in the branch makes the result False, and the scan of
        ' the remaining siblings stops at the first failure.
        Dim boTreeOK As Boolean = True

        If (nNodo.IsSYS) Then
            boTreeOK = False
        Else
            For Each nCiccio As clNodoPericolo In nNodo.Nodes

                ' Recursive call until top, or another false
                If (priDelCheck(nCiccio) = False) Then
                    boTreeOK = False
                    Exit For

                End If

            Next
        End If

        Return (boTreeOK)
    End Function

    ''' <summary>
    ''' Delete the rows of the node and its subnodes
    ''' </summary>
    ''' <param name="nNodo"></param>
    Private Sub priDelNodeDS(ByVal nNodo As clNodoPericolo)

        ' Recursive call until no more subnodes
        For Each nFiglio As clNodoPericolo In nNodo.Nodes
            ' Children are handled first, so rows are deleted from the bottom up; rows already
            ' deleted are skipped and a node that never got a row is ignored.
            priDelNodeDS(nFiglio)
        Next

        Dim rowPer As cemfuDataSet.norPericoloRow = DirectCast(ConsumerDataSource, cemfuDataSet).norPericolo.FindByGUID(nNodo.GUID)
        If rowPer IsNot Nothing _
            AndAlso rowPer.RowState <> DataRowState.Deleted Then
            rowPer.Delete()
        End If

    End Sub



    ''' <summary>
    ''' Modifica del tipo su un nodo.
    ''' </summary>
    ''' <returns>Se è stato impossibile modificare il tipo e in caso di modifica effettuata il numero di modifiche.</returns>
    ''' <remarks></remarks>
    Private Function priMultiSetFormatoStatoRaccolta(ByVal sNewTipo As String, ByVal sNewStato As String, ByVal sNewRaccolta As String) As Integer
        ' Returns -1 on error, otherwise how many nodes actually changed; callers give 1 and 0
        ' their own messages and report any other count.
        Dim iNumModi As Integer = 0
        Try
            Dim oDS As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
            ' A collection move first copies the tree into rows, so new nodes have rows to carry
            ' the new GruppoTematico and their interval numbers are current.
            If (Not (String.IsNullOrEmpty(sNewRaccolta))) Then
                priSetDS()
            End If

            ' Checked nodes take precedence: when any are checked only they change, and the
            ' selected node is ignored unless it is checked too.
            If Me.dicCheckedNodes.Keys.Count > 0 Then
                ' Modificare i tipi dei nodi check
                For Each kvp As KeyValuePair(Of Guid, clNodoPericolo) In dicCheckedNodes
                    ' A node never saved has no row here; a state or type change then applies to
                    ' the node alone, while a collection change needs the row and is skipped.
                    Dim rowPer As cemfuDataSet.norPericoloRow = oDS.norPericolo.FindByGUID(kvp.Key)
                    Dim nNodo As clNodoPericolo = kvp.Value
                    If priSetFormatoStatoRaccolta(nNodo, rowPer, sNewTipo, sNewStato, sNewRaccolta) Then
                        iNumModi += 1
                    End If
                Next
            ElseIf Me.SelectedNode IsNot Nothing Then
                ' Modificare solo il tipo del nodo selezionato
                Dim rowPer As cemfuDataSet.norPericoloRow = oDS.norPericolo.FindByGUID(Me.SelectedNode.GUID)
                If priSetFormatoStatoRaccolta(Me.SelectedNode, rowPer, sNewTipo, sNewStato, sNewRaccolta) Then
                    iNumModi += 1
                End If
            End If
        Catch ex As Exception
            iNumModi = -1 ' Errore modifica
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return iNumModi
    End Function

    ''' <summary>
    ''' Assegna al nodo cTipo e cStato passati, ritorna se è stata eseguita la modifica, data la impossibilità di modificare i tipi di sistema.
    ''' </summary>
    ''' <returns>Se il tipo è stato modificato</returns>
    ''' <remarks></remarks>
    Private Function priSetFormatoStatoRaccolta(ByRef nNodo As clNodoPericolo, ByRef rowPer As cemfuDataSet.norPericoloRow, ByVal sNewTipo As String, ByVal sNewStato As String, ByVal sNewRaccolta As String) As Boolean
        ' Applies up to three changes to one node and its row, skipping each empty argument; the
        ' state changes on system nodes too, while type and collection change only on non-system
        ' nodes.
        Dim boRet As Boolean = False
        Try
            ' A state change also restyles the node: HID is struck out in grey, any other state
            ' gets the tree's font and normal text colour back.
            If (Not (String.IsNullOrEmpty(sNewStato))) AndAlso ((nNodo IsNot Nothing) AndAlso (nNodo.Stato <> sNewStato)) Then
                nNodo.Stato = sNewStato
                If (nNodo.Stato = "HID") Then
                    nNodo.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                    nNodo.ForeColor = SystemColors.GrayText
                Else
                    nNodo.NodeFont = Me.tvStruttura.Font
                    nNodo.ForeColor = SystemColors.ControlText
                End If
                Me.IsTreeModi = True
                boRet = True
                If (rowPer IsNot Nothing) Then
                    rowPer.Stato = sNewStato
                End If
            End If

            ' System nodes stop here, after the state change.
            If (nNodo.IsSYS = False) Then
                If (Not (String.IsNullOrEmpty(sNewTipo))) AndAlso ((nNodo IsNot Nothing) AndAlso (nNodo.GroupName <> sNewTipo)) Then
                    nNodo.GroupName = sNewTipo
                    nNodo.ImageIndex = nNodo.SuggestedIconIndex
                    nNodo.SelectedImageIndex = nNodo.ImageIndex
                    Me.IsTreeModi = True
                    boRet = True
                    If (rowPer IsNot Nothing) Then
                        rowPer.Tipo = sNewTipo
                    End If
                End If

                If (Not (String.IsNullOrEmpty(sNewRaccolta))) AndAlso ((nNodo IsNot Nothing) AndAlso (rowPer IsNot Nothing)) Then

                    nNodo.GruppoTematico = sNewRaccolta

                    ' Walks up from the parent to the nearest checked ancestor, passing over
                    ' system ancestors. Example: moving checked C under unchecked B under checked
                    ' A: B is passed, A is found, so C is reattached directly under A; with no
                    ' checked ancestor the walk ends at Nothing.
                    Dim nSourceNext As clNodoPericolo = nNodo.Parent
                    Dim bSomebodyChecked As Boolean = (nSourceNext Is Nothing)
                    Do

                        If (nSourceNext IsNot Nothing AndAlso nSourceNext.IsSYS = True) Then
                            ' System sub-trees are skipped
                            nSourceNext = nSourceNext.Parent

                        ElseIf (nSourceNext IsNot Nothing AndAlso (dicCheckedNodes.ContainsKey(nSourceNext.GUID) = True)) Then
                            ' If a parent of me is in checked node, it means 
                            ' that renewed gruppotematico will be fixed
                            ' later, sure he's checked too, and him 
                            ' got its gruppotematico already fixed...
                            bSomebodyChecked = True

                        ElseIf (nSourceNext IsNot Nothing) Then
                            ' Then get up
                            nSourceNext = nSourceNext.Parent

                        Else

                            ' I am a Root: stop
                            bSomebodyChecked = True

                        End If

                    Loop Until bSomebodyChecked


                    ' No checked ancestor: a child node, or one not yet in a TreeView, is moved to
                    ' the root level, while a node already at the root stays put.
                    If nSourceNext Is Nothing Then
                        If nNodo.Parent IsNot Nothing OrElse nNodo.TreeView Is Nothing Then
                            nNodo.Remove()
                            tvStruttura.Nodes.Add(CType(nNodo, clNodoPericolo))
                        End If
                    ElseIf (nSourceNext IsNot nNodo.Parent) Then
                        ' A checked ancestor other than the current parent becomes the new parent,
                        ' with the node as its last child.
                        nNodo.Remove()
                        nSourceNext.Nodes.Add(CType(nNodo, clNodoPericolo))
                    End If
                    If (rowPer IsNot Nothing) Then
                        rowPer.GruppoTematico = sNewRaccolta
                    End If
                    Me.IsTreeModi = True
                    boRet = True
                End If

            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Whenever the selected node changed, listeners are notified so the detail fields
            ' reload, even though the row itself is the same.
            If (boRet = True) AndAlso (nNodo Is Me.SelectedNode) Then
                Me.OnSelectedPericoloChanged()
            End If
        End Try
        Return (boRet)
    End Function

#End Region

#Region " Events / Delegate Handlers "

    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocPericolo_eAfterSync(ByVal sender As Object, ByVal e As Jallavik.DataObjects.Library.Events.FactoryConsumerCancelEventArgs)

        Try
            If Me.ConsumerDataSource.Tables.Contains("norPericoloGruppoView") Then
                ' The combo's change handler is detached while the list is filled, so adding rows
                ' and choosing the first collection do not trigger the save and reload; Finally
                ' attaches it again.
                RemoveHandler Me.comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
                If Me.ConsumerDataSource.Tables("norPericoloGruppoView").Rows.Count > 0 Then
                    For Each drw As DataRow In Me.ConsumerDataSource.Tables("norPericoloGruppoView").Rows
                        Dim stmp As String = If(drw.IsNull("GruppoTematico"), String.Empty, drw.Item("GruppoTematico").ToString.Trim)
                        If Not String.IsNullOrEmpty(stmp) Then
                            Dim rowNew As DataRow = Me.tableRiepilogoRaccolte.NewRow
                            rowNew.Item("CI") = stmp
                            Me.tableRiepilogoRaccolte.Rows.Add(rowNew)

                            Dim tmpMenu As New ToolStripMenuItem(stmp, Nothing, New EventHandler(AddressOf mnuToolsMoveToXXXRaccolta_Click), (Me.mnuToolsMoveTo.Name + stmp))
                            tmpMenu.Tag = stmp
                            Me.mnuToolsMoveTo.DropDownItems.Add(tmpMenu)

                        End If
                    Next
                    ' AcceptChanges leaves the list rows Unchanged, and selecting index 0 makes
                    ' the first collection the one priGetDS then filters on.
                    Me.tableRiepilogoRaccolte.AcceptChanges()
                    If Me.comRaccolta.Items.Count > 0 Then
                        Me.comRaccolta.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler Me.comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
        End Try

        Me.priGetDS()

    End Sub

    Private Sub frmDocPericolo_eBeforeUpdate(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.eBeforeUpdate
        ' Before each update the tree is copied into norPericolo, so what is saved matches what is
        ' on screen.
        Me.priSetDS()
    End Sub

    Private Sub frmDocPericolo_eSync(sender As Object, e As Jallavik.DataObjects.Library.Events.FactoryConsumerOperationEventArgs) Handles Me.eSync
        ' Sets the Raccolte and Master configuration values on the load parameters of the sync
        ' command.
        e.Command.LoadParameters(String.Empty).Configuration("Raccolte") = "RACCOLTE"
        e.Command.LoadParameters(String.Empty).Configuration("Master") = "MASTER"
    End Sub

    Private Sub frmDocPericolo_SelectedPericoloChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectedPericoloChanged
        If (Me.SelectedPericolo IsNot Nothing) Then
            Try
                ' The detail fields are filled with their change handlers detached, so showing a
                ' node does not write back into it, store its index as a customised CI or mark the
                ' tree modified.
                RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                RemoveHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
                RemoveHandler comTipo.SelectedValueChanged, AddressOf comTipo_SelectedValueChanged
                RemoveHandler comStato.SelectedValueChanged, AddressOf comStato_SelectedValueChanged
                Me.txtCodice.Text = nSelectedNode.CompleteIndex
                Me.txtTitolo.Text = nSelectedNode.Title
                Me.comTipo.SelectedValue = nSelectedNode.GroupName
                ' A node with no state shows CRE, which is also what priSetDS stores.
                Me.comStato.SelectedValue = If(String.IsNullOrEmpty(Me.nSelectedNode.Stato), "CRE", Me.nSelectedNode.Stato)
                AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                AddHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
                AddHandler comTipo.SelectedValueChanged, AddressOf comTipo_SelectedValueChanged
                AddHandler comStato.SelectedValueChanged, AddressOf comStato_SelectedValueChanged
                ' Locked nodes show every panel without calling AbilitaControlli; chapters hide
                ' the note editor; hazards load their DS note and then apply the control rules.
                If Me.SelectedNode.IsLocked Then
                    Me.barTitolo.Visible = True
                    Me.barTipo.Visible = True
                    Me.panEditor.Visible = True
                ElseIf (Me.SelectedNode.IsCapitolo) Then
                    Me.barTitolo.Visible = True
                    Me.barTipo.Visible = True
                    Me.panEditor.Visible = False
                    Me.AbilitaControlli()
                Else
                    Dim strDS As String = If(Me.SelectedPericolo.IsDSNull, String.Empty, Me.SelectedPericolo.DS)
                    Try
                        RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                        Me.rtfEditorNote.Enabled = False
                        ' An empty note is set as plain text and anything else as RTF, falling
                        ' back to plain text when setting Rtf throws; the change handler is off
                        ' meanwhile so the row is not rewritten by loading.
                        If String.IsNullOrEmpty(strDS) Then
                            Me.rtfEditorNote.Text = strDS
                        Else
                            rtfEditorNote.Rtf = strDS
                        End If
                    Catch
                        Me.rtfEditorNote.Text = strDS
                    Finally
                        Me.rtfEditorNote.Enabled = True
                        AddHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                    End Try

                    Me.barTitolo.Visible = True
                    Me.barTipo.Visible = True
                    Me.panEditor.Visible = True
                    Me.AbilitaControlli()
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        Else
            ' With no row, i.e. nothing selected or a node not yet saved, the detail bars and the
            ' editor are hidden.
            Me.barTitolo.Visible = False
            Me.barTipo.Visible = False
            Me.panEditor.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Il Load carica le raccolte e la struttura del documento.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmDocPericolo_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            If Me.ConsumerDataSource.Tables.Contains("norPericoloGruppoView") Then
                ' Collection names come from norPericoloGruppoView: each non-empty trimmed
                ' GruppoTematico becomes a list row and a Move-to item tagged with the name. A
                ' repeated name throws on the unique CI column, which ends the loop there and is
                ' logged.
                RemoveHandler Me.comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
                If Me.ConsumerDataSource.Tables("norPericoloGruppoView").Rows.Count > 0 Then
                    For Each drw As DataRow In Me.ConsumerDataSource.Tables("norPericoloGruppoView").Rows
                        Dim stmp As String = If(drw.IsNull("GruppoTematico"), String.Empty, drw.Item("GruppoTematico").ToString.Trim)
                        If Not String.IsNullOrEmpty(stmp) Then
                            Dim rowNew As DataRow = Me.tableRiepilogoRaccolte.NewRow
                            rowNew.Item("CI") = stmp
                            Me.tableRiepilogoRaccolte.Rows.Add(rowNew)

                            Dim tmpMenu As New ToolStripMenuItem(stmp, Nothing, New EventHandler(AddressOf mnuToolsMoveToXXXRaccolta_Click), (Me.mnuToolsMoveTo.Name + stmp))
                            tmpMenu.Tag = stmp
                            Me.mnuToolsMoveTo.DropDownItems.Add(tmpMenu)

                        End If
                    Next
                    Me.tableRiepilogoRaccolte.AcceptChanges()
                    If Me.comRaccolta.Items.Count > 0 Then
                        Me.comRaccolta.SelectedIndex = 0
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler Me.comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
        End Try

        ' The tree is built once the collection selection is settled; the note editor is then
        ' docked and the opening parameters select the requested node.
        Me.priGetDS()
        Me.panEditor.Controls.Add(rtfEditorNote)
        rtfEditorNote.Dock = DockStyle.Fill
        Me.rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
        Me.rtfEditorNote.SetMenu(Nothing)

        Me.ActivateWithParameters(Me.Parameters)

    End Sub

    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocPericolo_Load_Legacy(sender As Object, e As EventArgs)
        Me.panEditor.Controls.Add(rtfEditorNote)
        rtfEditorNote.Dock = DockStyle.Fill
        Me.rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
        Me.rtfEditorNote.SetMenu(Nothing)
    End Sub

    Private Sub frmDocPericolo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' An open tool window is closed together with the form.
        If (Me.frmTool IsNot Nothing) AndAlso (Me.frmTool.Visible = True) Then
            Me.frmTool.Close()
        End If
    End Sub

    Private Sub frmDocPericolo_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Detaches the report handler attached in Init.
        If (Me.ReportManager IsNot Nothing) Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
    End Sub

    ''' <summary>
    ''' Builds the report's record selection formula the way priFilterRows builds its filter,
    ''' language first and then the selected collection, but without the Stato condition. Example:
    ''' localisation "en" and collection "Zona A" give ( {norPericolo.Localizzazione} = 'EN' ) AND
    ''' {norPericolo.GruppoTematico} = 'Zona A'.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As PrepareDataForReportCancelEventArgs)
        Dim sSelection As String = String.Empty

        If String.IsNullOrEmpty(BaseApp.Localisation) _
            OrElse BaseApp.Localisation.ToLowerInvariant = "it" Then
            sSelection = " {norPericolo.Localizzazione} = 'IT' or isnull({norPericolo.Localizzazione}) "
        Else
            sSelection = (" {norPericolo.Localizzazione} = '" & BaseApp.Localisation.ToUpperInvariant().Replace("'", "''") & "' ")
        End If

        If Me.comRaccolta.SelectedItem IsNot Nothing Then
            Dim o As Object = Me.comRaccolta.SelectedItem
            If o IsNot Nothing AndAlso TypeOf o Is DataRowView Then
                Dim drView As DataRow = DirectCast(o, DataRowView).Row
                Dim stmp As String = If(drView.IsNull("CI"), String.Empty, drView.Item("CI").ToString.Trim)
                If Not String.IsNullOrEmpty(stmp) Then
                    stmp = stmp.Replace("'", "''")
                    sSelection = " ( " + sSelection + " ) AND {norPericolo.GruppoTematico} = '" + stmp + "' "
                End If
            End If
        End If

        ' Unless the report is cancelled, the formula-field table from the application's report
        ' dataset, when present, is passed with the locale format field, and the selection formula
        ' is set.
        If (e.Cancel = False) Then

            Dim ds As DataSet = DirectCast(BaseApp.Current, CEMApp).LocalReportDataSource
            Dim table As DataTable = Nothing
            If ds.Tables.Contains("LocalReportFormula") Then
                table = ds.Tables("LocalReportFormula")
            End If
            If table IsNot Nothing Then
                ReportManager.ReportParameter(enDefaultReportParameters.FormulaFields.ToString) = table
                ReportManager.ReportParameter(enDefaultReportParameters.FormatFields.ToString) = "{@ReportLocale}"
            End If
            ReportManager.RecordSelectionFormula = sSelection

        End If

    End Sub

    Private Sub mnuNewAva_Click(sender As Object, e As EventArgs) Handles mnuNewAva.Click
        ' The tool window is created once and reused; a further click brings it forward instead of
        ' opening another.
        If Me.frmTool Is Nothing Then
            Me.frmTool = New frmToolAggiungi
        End If
        If Not Me.frmTool.Visible Then
            Me.frmTool.Show(Me)
        Else
            Me.frmTool.Focus()
        End If
    End Sub

    Private Sub mnuNewCapitoloAfter_Click(sender As Object, e As EventArgs) Handles mnuNewCapitoloAfter.Click
        ' Single-node menu commands add one chapter or hazard after, into or before the selection
        ' with the enum's zero numbering type.
        Me.AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo, CType(Nothing, enTipoNumerazione))
    End Sub
    Private Sub mnuNewCapitoloInto_Click(sender As Object, e As EventArgs) Handles mnuNewCapitoloInto.Click
        Me.AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro, CType(Nothing, enTipoNumerazione))
    End Sub
    Private Sub mnuNewCapitoloBefore_Click(sender As Object, e As EventArgs) Handles mnuNewCapitoloBefore.Click
        Me.AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima, CType(Nothing, enTipoNumerazione))
    End Sub
    Private Sub mnuNewPericoloAfter_Click(sender As Object, e As EventArgs) Handles mnuNewPericoloAfter.Click
        Me.AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo, CType(Nothing, enTipoNumerazione))
    End Sub
    Private Sub mnuNewPericoloInto_Click(sender As Object, e As EventArgs) Handles mnuNewPericoloInto.Click
        Me.AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro, CType(Nothing, enTipoNumerazione))
    End Sub
    Private Sub mnuNewPericoloBefore_Click(sender As Object, e As EventArgs) Handles mnuNewPericoloBefore.Click
        Me.AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima, CType(Nothing, enTipoNumerazione))
    End Sub
    Private Sub mnuNewRaccolta_Click(sender As Object, e As EventArgs) Handles mnuNewRaccolta.Click
        Me.AggiungiRaccolta()
    End Sub

    ' Su Tree
    Private Sub buTreeLeft_Click(sender As Object, e As EventArgs) Handles buTreeLeft.Click
        ' The arrows map onto SpostaNodo(boIncremento, boLivello): left and right change depth, up
        ' and down move among siblings.
        Me.SpostaNodo(False, True)
    End Sub
    Private Sub buTreeUp_Click(sender As Object, e As EventArgs) Handles buTreeUp.Click
        Me.SpostaNodo(False, False)
    End Sub
    Private Sub buTreeDown_Click(sender As Object, e As EventArgs) Handles buTreeDown.Click
        Me.SpostaNodo(True, False)
    End Sub
    Private Sub buTreeRight_Click(sender As Object, e As EventArgs) Handles buTreeRight.Click
        Me.SpostaNodo(True, True)
    End Sub

    ' Tools
    Private Sub buTreeTools_DropDownOpening(sender As Object, e As EventArgs) Handles buTreeTools.DropDownOpening
        ' The numbering type can be chosen only with a node selected.
        If Me.SelectedNode IsNot Nothing Then
            Me.mnuToolsTipoNumerazione.Enabled = True
        Else
            Me.mnuToolsTipoNumerazione.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The item's Tag holds the type code and its Text the display name. With nothing checked or
    ''' selected a warning is shown; otherwise, after confirmation, the result picks the message: 1
    ''' node, 0 nodes, or any other count, including -1, shown with the number checked.
    ''' </summary>
    Private Sub mnuToolsChangeTipoToXXX_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sNewTipo As String = CType(CType(sender, ToolStripMenuItem).Tag, String)
        Dim sNewTipoDS As String = CType(sender, ToolStripMenuItem).Text
        Dim iNumChecked As Integer = Me.dicCheckedNodes.Keys.Count
        If iNumChecked = 0 And Me.SelectedNode Is Nothing Then
            If BaseApp.Current.EventMan.Generate(11910) Then
                BaseApp.Current.EventMan.Display()
            End If
        Else
            Dim iResult As enMsgBoxResult = enMsgBoxResult.No
            If BaseApp.Current.EventMan.Generate(11912, sNewTipoDS) Then
                iResult = BaseApp.Current.EventMan.Display()
            End If
            If iResult = enMsgBoxResult.Yes Then
                Dim iResTipo As Integer = Me.priMultiSetFormatoStatoRaccolta(sNewTipo, String.Empty, String.Empty)
                If iResTipo = 1 Then
                    BaseApp.Current.EventMan.Generate(11901, sNewTipoDS)
                ElseIf iResTipo = 0 Then
                    BaseApp.Current.EventMan.Generate(11917, sNewTipoDS)
                Else
                    BaseApp.Current.EventMan.Generate(11902, sNewTipoDS, iResTipo, iNumChecked)
                End If
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the type change, applied to the state.
    ''' </summary>
    Private Sub mnuToolsChangeStatoToXXX_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim sNewState As String = CType(CType(sender, ToolStripMenuItem).Tag, String)
        Dim sNewStateDS As String = CType(sender, ToolStripMenuItem).Text
        Dim iNumChecked As Integer = Me.dicCheckedNodes.Keys.Count
        If iNumChecked = 0 And Me.SelectedNode Is Nothing Then
            If BaseApp.Current.EventMan.Generate(11910) Then
                BaseApp.Current.EventMan.Display()
            End If
        Else
            Dim iResult As enMsgBoxResult = enMsgBoxResult.No
            If BaseApp.Current.EventMan.Generate(11913, sNewStateDS) Then
                iResult = BaseApp.Current.EventMan.Display()
            End If
            If iResult = enMsgBoxResult.Yes Then
                Dim iResState As Integer = Me.priMultiSetFormatoStatoRaccolta(String.Empty, sNewState, String.Empty)
                If iResState = 1 Then
                    BaseApp.Current.EventMan.Generate(11901, sNewStateDS)
                ElseIf iResState = 0 Then
                    BaseApp.Current.EventMan.Generate(11918, sNewStateDS)
                Else
                    BaseApp.Current.EventMan.Generate(11902, sNewStateDS, iResState, iNumChecked)
                End If
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Disables the Move-to entry of the collection already selected, so nodes are not moved to
    ''' where they are; items without a Tag are left as they are.
    ''' </summary>
    Private Sub mnuToolsMoveTo_DropDownOpening(sender As Object, e As EventArgs) Handles mnuToolsMoveTo.DropDownOpening
        Dim oGruppo As Object
        Dim drRaccolta As DataRow
        If Me.comRaccolta.SelectedItem IsNot Nothing Then
            oGruppo = Me.comRaccolta.SelectedItem
            If oGruppo IsNot Nothing AndAlso TypeOf oGruppo Is DataRowView Then
                drRaccolta = DirectCast(oGruppo, DataRowView).Row
                Dim sGruppo As String = If(drRaccolta.IsNull("CI"), String.Empty, drRaccolta.Item("CI").ToString.Trim)
                If Not String.IsNullOrEmpty(sGruppo) Then
                    For Each tsi As System.Windows.Forms.ToolStripItem In Me.mnuToolsMoveTo.DropDownItems
                        If tsi.Tag IsNot Nothing Then
                            tsi.Enabled = (tsi.Tag <> sGruppo)
                        End If
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Serves both the fixed new-collection item and the per-collection items added at runtime; an
    ''' empty Tag means a new collection, prompted through AggiungiRaccolta(False) so no default
    ''' chapter is created.
    ''' </summary>
    Private Sub mnuToolsMoveToXXXRaccolta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsMoveToNewRaccolta.Click
        Dim iNumChecked As Integer = Me.dicCheckedNodes.Keys.Count
        If iNumChecked = 0 And Me.SelectedNode Is Nothing Then
            If BaseApp.Current.EventMan.Generate(11910) Then
                BaseApp.Current.EventMan.Display()
            End If
        Else
            Dim msi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            Dim sNewRaccolta As String = If(msi.Tag Is Nothing, String.Empty, msi.Tag.ToString)
            Dim iResult As enMsgBoxResult = enMsgBoxResult.No

            If String.IsNullOrEmpty(sNewRaccolta) Then
                If BaseApp.Current.EventMan.Generate(11923) Then
                    iResult = BaseApp.Current.EventMan.Display()
                End If
            Else
                If BaseApp.Current.EventMan.Generate(11922, sNewRaccolta) Then
                    iResult = BaseApp.Current.EventMan.Display()
                End If
            End If

            If iResult = enMsgBoxResult.Yes Then

                If String.IsNullOrEmpty(sNewRaccolta) Then
                    sNewRaccolta = Me.AggiungiRaccolta(False)
                Else
                    ' Sposta dialog su opt nuova raccolta
                    Dim iIndex As Integer = 0
                    For Each drRacc As DataRow In tableRiepilogoRaccolte.Rows
                        If (Not (drRacc.IsNull("CI"))) AndAlso (drRacc.Item("CI").ToString = sNewRaccolta) Then
                            Exit For
                        End If
                        iIndex += 1
                    Next
                    Me.comRaccolta.SelectedIndex = iIndex
                End If

                ' An empty name means the prompt was cancelled or the name already existed, and
                ' nothing is moved.
                If Not String.IsNullOrEmpty(sNewRaccolta) Then
                    Dim iResRaccolta As Integer = Me.priMultiSetFormatoStatoRaccolta(String.Empty, String.Empty, sNewRaccolta)
                    If iResRaccolta = 1 Then
                        BaseApp.Current.EventMan.Generate(11903, sNewRaccolta)
                    ElseIf iResRaccolta = 0 Then
                        BaseApp.Current.EventMan.Generate(11928, sNewRaccolta)
                    Else
                        BaseApp.Current.EventMan.Generate(11904, iResRaccolta, iNumChecked, sNewRaccolta)
                    End If
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The item's Tag holds the numbering enum set in the constructor; the code box is refreshed
    ''' with its handler detached so the computed index is not stored as a customised CI.
    ''' </summary>
    Private Sub mnuNumeri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNumeriABCLower.Click, mnuNumeriABCUpper.Click, mnuNumeriRomaLower.Click, mnuNumeriRomaUpper.Click, mnuNumeri123.Click
        Dim msi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If sender Is msi AndAlso Me.SelectedNode IsNot Nothing Then
            ' numerazione
            Me.SelectedNode.TipoNumerazione = CType(CInt(msi.Tag), enTipoNumerazione)
            RemoveHandler Me.txtCodice.TextChanged, AddressOf txt_TextChanged
            Me.txtCodice.Text = Me.SelectedNode.CompleteIndex
            AddHandler Me.txtCodice.TextChanged, AddressOf txt_TextChanged
            Me.IsTreeModi = True
        End If
    End Sub

    ''' <summary>
    ''' Switching collection copies the current tree into rows, clears checks and selection, and
    ''' rebuilds the tree from the new collection's rows; without the save, unsaved edits of the
    ''' previous tree would be lost.
    ''' </summary>
    Private Sub comRaccolta_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Using New clWaitCursor
                Me.priSetDS()
                Me.dicCheckedNodes.Clear()
                Me.tvStruttura.Nodes.Clear()
                Me.SelectedNode = Nothing ' Internal selected node, on tree
                Me.priGetDS()
            End Using
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodice.KeyDown, txtTitolo.KeyDown
        If e.KeyCode = Keys.Return Then
            If Me.SelectedNode IsNot Nothing Then
                ' Enter moves the selection to the next sibling, wrapping to the first root node
                ' after the last one.
                Me.tvStruttura.SelectedNode = If(Me.SelectedNode.NextNode Is Nothing, Me.tvStruttura.Nodes(0), Me.SelectedNode.NextNode)
            End If
        End If
    End Sub
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.SelectedNode IsNot Nothing Then
            If sender Is Me.txtCodice Then
                ' Typing in the code box stores a customised CI on the node, which priSetDS saves
                ' with flCIPersonalizzato set.
                Me.SelectedNode.CI = Me.txtCodice.Text
            ElseIf sender Is Me.txtTitolo Then
                Me.SelectedNode.Title = Me.txtTitolo.Text
            End If
            Me.IsTreeModi = True
        End If
    End Sub

    Private Sub comTipo_SelectedValueChanged(sender As Object, e As EventArgs)
        If Me.SelectedNode IsNot Nothing Then
            ' The type combo sets the node's group and refreshes its icon to match.
            Me.SelectedNode.GroupName = CType(Me.comTipo.SelectedValue, String)
            'aggiusta immagine
            Me.SelectedNode.ImageIndex = Me.SelectedNode.SuggestedIconIndex
            Me.SelectedNode.SelectedImageIndex = Me.SelectedNode.ImageIndex
            Me.IsTreeModi = True
        End If
    End Sub

    Private Sub comStato_SelectedValueChanged(sender As Object, e As EventArgs)
        If Me.SelectedNode IsNot Nothing Then
            Me.SelectedNode.Stato = CType(Me.comStato.SelectedValue, String)
            If Me.SelectedNode.Stato = "HID" Then
                Me.SelectedNode.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                Me.SelectedNode.ForeColor = SystemColors.GrayText
            Else
                Me.SelectedNode.NodeFont = Me.tvStruttura.Font
                Me.SelectedNode.ForeColor = SystemColors.ControlText
            End If
            Me.IsTreeModi = True
        End If
    End Sub

    Private Sub rtfEditorNote_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The editor content reaches DS only when it differs. Without text, RTF holding \pict is
        ' kept so a note made only of pictures survives, while a truly empty note sets DS to null.
        If (Me.SelectedPericolo IsNot Nothing) AndAlso (Me.EnableControls = True) Then
            Dim strDS As String = If(Me.SelectedPericolo.IsDSNull, String.Empty, Me.SelectedPericolo.DS)
            If String.IsNullOrEmpty(rtfEditorNote.Text) Then
                If rtfEditorNote.Rtf.Contains("\pict") Then
                    ' cattura immagini ma non icone
                    If strDS <> rtfEditorNote.Rtf Then
                        Me.SelectedPericolo.DS = rtfEditorNote.Rtf
                    End If
                ElseIf Not (String.IsNullOrEmpty(strDS)) Then
                    Me.SelectedPericolo.SetDSNull()
                End If
            Else
                If (strDS <> rtfEditorNote.Rtf) Then
                    Me.SelectedPericolo.DS = rtfEditorNote.Rtf
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps dicCheckedNodes in step with the check boxes, keyed by GUID so each node is stored
    ''' once.
    ''' </summary>
    Private Sub tvStruttura_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvStruttura.AfterCheck
        If (e.Node IsNot Nothing) AndAlso (TypeOf (e.Node) Is clNodoPericolo) Then
            Dim nCurrent As clNodoPericolo = DirectCast(e.Node, clNodoPericolo)
            Dim guidCurrent As Guid = nCurrent.GUID
            If nCurrent.Checked Then
                If (dicCheckedNodes.ContainsKey(guidCurrent) = False) Then
                    dicCheckedNodes.Add(guidCurrent, nCurrent)
                End If
            Else
                If dicCheckedNodes.ContainsKey(guidCurrent) Then
                    dicCheckedNodes.Remove(guidCurrent)
                End If
            End If

        End If
    End Sub

    Private Sub tvStruttura_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvStruttura.AfterSelect
        ' Every TreeView selection goes through SelectedNode, which finds the row and raises
        ' SelectedPericoloChanged.
        Me.SelectedNode = DirectCast(e.Node, clNodoPericolo)
    End Sub

    Private Sub tvStruttura_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles tvStruttura.BeforeCheck
        If (e.Node IsNot Nothing) AndAlso (TypeOf (e.Node) Is clNodoPericolo) Then
            Dim nCurrent As clNodoPericolo = DirectCast(e.Node, clNodoPericolo)
            ' Before the node's check flips, its children are set to its future state, the
            ' opposite of the current one; each child's own BeforeCheck then carries it further
            ' down.
            For Each nCurrentNode As clNodoPericolo In nCurrent.Nodes
                nCurrentNode.Checked = Not nCurrent.Checked
            Next
        End If
    End Sub

    Private Sub frmTool_eOKClicked(sender As Object, e As frmToolAggiungi.eOKClickedEventArgs) Handles frmTool.eOKClicked
        ' The tool window's OK adds the requested quantity, kind, position and numbering.
        Me.AggiungiNodo(e.Qta, e.Capitolo, e.Posizione, e.TipoNumerazione)
    End Sub

    Private Sub frmTool_FormClosing(sender As Object, e As FormClosingEventArgs) Handles frmTool.FormClosing
        ' Closing by the user only hides the window, keeping the same instance for reuse; other
        ' close reasons let it close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.frmTool.Hide()
        End If
    End Sub

    Private Sub barTitolo_Resize(sender As Object, e As EventArgs)
        ' The title box takes the bar width left after the code label, code box and title label
        ' plus a 20 pixel margin, at least 1. Example: a 600 pixel bar with 50, 100 and 50 pixels
        ' taken leaves 380.
        Dim iw As Integer = Me.barTitolo.Width - (Me.labCodice.Width + Me.txtCodice.Width + Me.labTitolo.Width + 20)
        Dim sz As New Size(If(iw > 0, iw, 1), Me.txtTitolo.Height)
        Me.txtTitolo.Size = sz
    End Sub
    Private Sub barRaccolta_Resize(sender As Object, e As EventArgs)
        ' Same rule for the collection combo host: bar width minus label width minus 20, at least
        ' 1.
        Dim iw As Integer = Me.barRaccolta.Width - (Me.labRaccolta.Width + 20)
        Dim sz As New Size(If(iw > 0, iw, 1), Me.itmRaccoltaContainer.Height)
        Me.itmRaccoltaContainer.Size = sz
    End Sub
    Private Sub barTipo_Resize(sender As Object, e As EventArgs)
        ' The type combo host gets what remains after the type and state labels and the state
        ' combo.
        Dim iw As Integer = Me.barTipo.Width - (Me.labTipo.Width + Me.labStato.Width + Me.comStato.Width + 20)
        Dim sz As New Size(If(iw > 0, iw, 1), Me.itmTipoContainer.Height)
        Me.itmTipoContainer.Size = sz
    End Sub

#End Region

#Region " Constructor "

    Public Sub New()

        ' Inizializzazione designer
        Me.InitializeComponent()
        ' Mono lays a tool strip text box out at its text box's preferred width, which is 0 while it is empty:
        ' the code and title boxes keep the widths of the window's layout
        For Each txt As ToolStripTextBox In New ToolStripTextBox() {Me.txtCodice, Me.txtTitolo}
            txt.TextBox.MinimumSize = New Drawing.Size(CType(New System.ComponentModel.ComponentResourceManager(GetType(frmDocPericolo)).GetObject(txt.Name & ".Size"), Drawing.Size).Width, 0)
        Next

        ' Child order sets docking precedence: the main panel at index 0 is docked last, so it
        ' fills the space the toolbar and menu leave.
        Me.Controls.SetChildIndex(Me.panMain, 0)
        Me.Controls.SetChildIndex(Me.barMain, 1)
        Me.Controls.SetChildIndex(Me.barMenu, 2)


        ' In design mode all application lookups are skipped.
        If Not BaseApp.DesignMode Then

            ' Inizializzazione da app
            Me.sRaccoltaDefault = BaseApp.GetString("Generale")
            Me.snPercentToolBar = CType(Me.txtTitolo.Width / Me.barTitolo.Width, Single)

            ' init data structures before pass to toolbars
            Me.tableRiepilogoRaccolte = New DataTable("RiepilogoRaccolte")
            ' The list table has to exist before InitializeMoreComponent binds the collection
            ' combo to it; CI is its non-null unique key.
            Dim column As DataColumn
            column = Me.tableRiepilogoRaccolte.Columns.Add("CI", GetType([String]))
            column.AllowDBNull = False
            column.Unique = True
            Me.tableRiepilogoRaccolte.PrimaryKey = New DataColumn() {column}

            ' Necessario..
            Me.InitializeMoreComponent()

            BaseApp.FixDefaultFont(Me.Controls)

            ' caricamento voci del menu
            For Each drTipo As DataRow In BaseApp.Current.LocaleDataSet.Tables("TipoNorPericolo").Rows
                ' Type and state menus come from the locale tables: DS is the caption, CI goes
                ' into Tag for the click handler, and IconIndex picks an icon from the combo's
                ' image list, so those lists have to exist first.
                Dim sDS As String = drTipo.Item("DS").ToString
                Dim sCI As String = drTipo.Item("CI").ToString
                Dim iIcon As Integer = CInt(drTipo.Item("IconIndex"))
                Dim tmpMenu As New ToolStripMenuItem(sDS, Me.comTipo.ImageList.Images(iIcon), New EventHandler(AddressOf mnuToolsChangeTipoToXXX_Click), (Me.mnuToolsChangeFormato.Name + "To" + sCI))
                tmpMenu.Tag = sCI
                Me.mnuToolsChangeFormato.DropDownItems.Add(tmpMenu)
            Next

            For Each drState As DataRow In BaseApp.Current.LocaleDataSet.Tables("StatoNorPericolo").Rows
                Dim sDS As String = drState.Item("DS").ToString
                Dim sCI As String = drState.Item("CI").ToString
                Dim iIcon As Integer = CInt(drState.Item("IconIndex"))
                Dim tmpMenu As New ToolStripMenuItem(sDS, Me.comStato.ImageList.Images(iIcon), New EventHandler(AddressOf mnuToolsChangeStatoToXXX_Click), (Me.mnuToolsChangeStato.Name + "To" + sCI))
                tmpMenu.Tag = sCI
                Me.mnuToolsChangeStato.DropDownItems.Add(tmpMenu)
            Next

            ' numerazione
            Me.mnuNumeri123.Tag = enTipoNumerazione.Automatica
            ' Each numbering item carries its enum value in Tag, read back by mnuNumeri_Click.
            Me.mnuNumeriABCLower.Tag = enTipoNumerazione.AlfabetoMinuscolo
            Me.mnuNumeriABCUpper.Tag = enTipoNumerazione.AlfabetoMaiuscolo
            Me.mnuNumeriRomaLower.Tag = enTipoNumerazione.RomanoMinuscolo
            Me.mnuNumeriRomaUpper.Tag = enTipoNumerazione.RomanoMaiuscolo

        End If

    End Sub
    ''' <summary>
    ''' Builds the three binding sources and owner-drawn drop-down combos and hosts them on the
    ''' toolbars; collections bind to the in-memory list, type and state to the locale dataset, with
    ''' CI as the stored value in all three.
    ''' </summary>
    Private Sub InitializeMoreComponent()

        ' declare data sources and keep references
        Me.bsRiepilogoRaccolte = New BindingSource
        Me.bsRiepilogoRaccolte.DataSource = Me.tableRiepilogoRaccolte
        Me.bsRiepilogoRaccolte.DataMember = String.Empty

        Me.bsLocaleTipo = New BindingSource
        Me.bsLocaleTipo.DataSource = BaseApp.Current.LocaleDataSet
        Me.bsLocaleTipo.DataMember = "TipoNorPericolo"

        Me.bsLocaleStato = New BindingSource
        Me.bsLocaleStato.DataSource = BaseApp.Current.LocaleDataSet
        Me.bsLocaleStato.DataMember = "StatoNorPericolo"

        'the control to place on toolbar
        comRaccolta = New ucComboBox
        comRaccolta.DisplayIconMember = Nothing
        comRaccolta.DrawMode = DrawMode.OwnerDrawFixed
        comRaccolta.DropDownStyle = ComboBoxStyle.DropDownList
        comRaccolta.FlatStyle = FlatStyle.Flat
        comRaccolta.FormattingEnabled = True
        comRaccolta.ImageList = Nothing
        comRaccolta.Indent = 0
        comRaccolta.Name = "comRaccolta"
        comRaccolta.DisplayMember = "CI"
        comRaccolta.ValueMember = "CI"
        comRaccolta.DataSource = Me.bsRiepilogoRaccolte
        'the container where the control is wrapped
        itmRaccoltaContainer = New ToolStripControlHost(comRaccolta, "itmRaccoltaContainer")
        itmRaccoltaContainer.Overflow = ToolStripItemOverflow.Never

        'the control to place on toolbar
        comTipo = New ucComboBox
        comTipo.DisplayIconMember = Nothing
        comTipo.DrawMode = DrawMode.OwnerDrawFixed
        comTipo.DropDownStyle = ComboBoxStyle.DropDownList
        comTipo.FlatStyle = FlatStyle.Flat
        comTipo.FormattingEnabled = True
        comTipo.ImageList = absIconManager.Current.CreateImageList("TipoNorPericolo", enIconState.IconOnly, enIconSize.Size16x16, True)
        comTipo.Indent = 0
        comTipo.Name = "comTipo"
        comTipo.DisplayMember = "DS"
        comTipo.DisplayIconMember = "IconIndex"
        comTipo.ValueMember = "CI"
        comTipo.DataSource = bsLocaleTipo
        'the container where the control is wrapped
        itmTipoContainer = New ToolStripControlHost(comTipo, "itmTipoContainer")
        itmTipoContainer.Overflow = ToolStripItemOverflow.Never

        'the control to place on toolbar
        comStato = New ucComboBox
        comStato.DisplayIconMember = Nothing
        comStato.DrawMode = DrawMode.OwnerDrawFixed
        comStato.DropDownStyle = ComboBoxStyle.DropDownList
        comStato.FlatStyle = FlatStyle.Flat
        comStato.FormattingEnabled = True
        comStato.ImageList = absIconManager.Current.CreateImageList("StatoNorPericolo", enIconState.IconStateOver, enIconSize.Size16x16, True)
        comStato.Indent = 0
        comStato.Name = "comTipo"
        comStato.DisplayMember = "DS"
        comStato.DisplayIconMember = "IconIndex"
        comStato.ValueMember = "CI"
        comStato.DataSource = bsLocaleStato
        'the container where the control is wrapped
        itmStatoContainer = New ToolStripControlHost(comStato, "itmStatoContainer")
        itmStatoContainer.Overflow = ToolStripItemOverflow.Never

        ' add the raccolte controls to the first toolbar
        Me.barRaccolta.Items.Add(itmRaccoltaContainer)
        ' The type combo goes in at position 1 of its bar and the state combo at the end.
        Me.barTipo.Items.Insert(1, itmTipoContainer)
        Me.barTipo.Items.Add(itmStatoContainer)

        ' The tree shares the type icons, so the SuggestedIconIndex values given to nodes index
        ' into this list.
        Me.tvStruttura.ImageList = Me.comTipo.ImageList

        ' Resize handlers keep the hosted boxes stretched to their bars' widths.
        AddHandler Me.barTitolo.Resize, AddressOf barTitolo_Resize
        AddHandler Me.barRaccolta.Resize, AddressOf barRaccolta_Resize
        AddHandler Me.barTipo.Resize, AddressOf barTipo_Resize

    End Sub
#End Region


End Class
