' Backs a document form that works in two modes, chosen by whether Parameters.ObjectGUID is empty:
' with an empty GUID it is titled "Gestione sezioni"; otherwise it serves the FascicoloTecnico of
' one object, identified by CI. Init builds the dataset, report manager, file-stats grid and
' file-sharing profile, then hands over to the base form. The overridden properties turn the mode
' and the user's role into a title, error events, authorizations and control enabling.
' AggiungiNodo and SpostaNodo edit the tvStruttura tree of clNodoFT nodes and raise IsTreeModi,
' which isModi folds into the unsaved-changes state. ResourceNew, NoteConvert and ResourceOpen
' work on the rowFT, rowES and rowBLOB rows of the selected node.
Imports BrightIdeasSoftware
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.ucDBTreeView
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Reports
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.List
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.Files
Imports Jallavik.Framework.UI.Reports.Events

Partial Public Class frmDocFascicoloTecnico
    Inherits frmDoc
    Implements ISupportsEdit

#Region "Creazione"
    Public Overrides Function Init() As Boolean
        Me.ConsumerDataSource = New cemfuDataSet
        ' The report manager gets the DataMemberTable name and a lowercase language code, falling
        ' back to "it" when BaseApp.Localisation is null or empty.
        Me.ReportManager = New clReportMan(Me.DataMemberTable, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        ' An empty object GUID selects one pair of report authorization IDs, and a specific object
        ' selects the other pair. Both pairs are checked against the current AutorizzazioneUtente.
        If Me.Parameters.ObjectGUID = Guid.Empty Then
            Me.ReportManager.InitAutorizzazioni(13934, 13935, Me.AutorizzazioneUtente)
        Else
            Me.ReportManager.InitAutorizzazioni(12434, 12435, Me.AutorizzazioneUtente)
        End If
        'GRIGLIA CARATTERISTE GENERICHE
        Me.grdPro.ColumnCheckVisible = False
        Me.grdPro.ColumnRadioVisible = False
        Me.grdPro.ColumnIconVisible = False
        ' DataMember is set before DataSource so the grid binds straight to the "STATS" table of
        ' cBlob.FileStats, and the saved "stats" layout is applied afterwards.
        Me.grdPro.DataMember = "STATS"
        Me.grdPro.DataSource = cBlob.FileStats
        Me.grdPro.LoadLayout("stats")

        'FILE SHARING
        If clFileSharingConnectionManager.RisorseFTAllegate.Enabled Then
            ' The attachment-specific profile wins over the generic one. When neither is enabled,
            ' Nothing is assigned, which makes the FSProfile setter hide panFSInfo.
            Me.FSProfile = clFileSharingConnectionManager.RisorseFTAllegate
        ElseIf clFileSharingConnectionManager.Generico.Enabled Then
            Me.FSProfile = clFileSharingConnectionManager.Generico
        Else
            Me.FSProfile = Nothing
        End If

        ' The base Init runs last, so the dataset, report manager and profile set above are
        ' already in place when it runs. Its result is returned unchanged.
        Return MyBase.Init()
    End Function
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' The data factory is resolved by the fixed configuration name "cemfu.sqlclient", with the
    ''' application's own folder as its data path.
    ''' </summary>
    Protected Overrides ReadOnly Property FactoryConfiguration As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property
    Protected Overrides ReadOnly Property FactoryDataPath As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    Public Overrides ReadOnly Property DataMemberTable As String
        Get
            Return "FascicoloTecnico"
        End Get
    End Property

    Public Overrides Property CI As String
        Get
            ' A non-empty value stored through the setter always takes precedence over anything
            ' derived.
            If Not String.IsNullOrEmpty(sCI) Then Return sCI

            ' In object mode the value comes from the CI overload keyed by "Macchina". It is not
            ' written back to sCI, so it is read again on every access.
            If Me.Parameters.ObjectGUID <> Guid.Empty Then
                Return Me.CI("Macchina")
            Else
                Return sCI
            End If
        End Get
        Protected Set(ByVal value As String)
            sCI = value
        End Set
    End Property
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = String.Empty
        ' Section mode only sets the localized title. Object mode shows "<CI> (FT)" and also sets
        ' a tooltip, so the tooltip is left untouched in section mode. Text and TabText always
        ' receive the same string.
        If Me.Parameters.ObjectGUID = Guid.Empty Then
            sTitle = BaseApp.GetString("Gestione sezioni")
        Else
            sTitle = Me.CI & " (" & BaseApp.GetString("FT") & ")"
            Me.ToolTipText = String.Format(BaseApp.GetString("Fascicolo tecnico della macchina '{0}'"), Me.CI)
        End If
        Me.Text = sTitle
        Me.TabText = sTitle
    End Sub

    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim boRet As Boolean = False
        Try
            ' Section mode never reveals anything and returns False. With a selected node, the
            ' window manager is asked to reveal that node's GUID in the "FascicoloTecnico" tree;
            ' otherwise the base behaviour is used.
            If Me.Parameters.ObjectGUID <> Guid.Empty Then
                If Not Me.SelectedNode Is Nothing Then
                    boRet = FormManager(Of WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Me.SelectedNode.GUID, False, False)
                Else
                    boRet = MyBase.proEnsureVisibleInTree()
                End If
            End If
        Catch ex As Exception
            ' Any exception is only logged, and the method then returns whatever boRet held before
            ' the failure.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRet
    End Function

    Protected Overrides Function proERRUnsaved() As Boolean
        ' The unsaved-changes warning is a different event per mode, and in object mode it
        ' receives the CI for its message.
        If Me.Parameters.ObjectGUID = Guid.Empty Then
            Return BaseApp.Current.EventMan.Generate(12550)
        Else
            Return BaseApp.Current.EventMan.Generate(12450, Me.CI)
        End If
    End Function

    Protected Overrides Function proErrUpdateItem(ByVal ex As Exception) As Boolean
        ' Section mode uses the base error handling. Object mode picks one of three events: no
        ' exception, a DBConcurrencyException, or any other exception, always passing CI.
        If Me.Parameters.ObjectGUID = Guid.Empty Then
            Return MyBase.proErrUpdateItem(ex)
        Else
            If ex Is Nothing Then
                Return BaseApp.Current.EventMan.Generate(12445, Me.CI)
            Else
                If TypeOf ex Is DBConcurrencyException Then
                    Return BaseApp.Current.EventMan.Generate(12447, ex, Me.CI)
                Else
                    Return BaseApp.Current.EventMan.Generate(12446, ex, Me.CI)
                End If
            End If
        End If
    End Function

    Default Public Overrides Overloads Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            ' The value is always stored in the base collection first. The three keys below are
            ' then also copied into typed GUID properties.
            MyBase.ExtraParameters(sKey) = value
            ' A Guid is copied as is and a String is parsed with New Guid, which throws
            ' FormatException on a malformed string. Any other type is kept only in the base
            ' collection.
            If sKey = "GUIDP" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Progetto = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Progetto = New Guid(CStr(value))
                End If
            ElseIf sKey = "GUIDP_AZIENDA" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    Me.GUIDP_Azienda = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDP_Azienda = New Guid(CStr(value))
                End If
            ElseIf sKey = "GUIDSEL" And Not value Is Nothing Then
                If TypeOf value Is Guid Then
                    ' Assigning GUIDSEL goes through the GUIDSelected setter, so the matching tree
                    ' node can be selected immediately when isSync is on.
                    Me.GUIDSelected = CType(value, Guid)
                ElseIf TypeOf value Is String Then
                    Me.GUIDSelected = New Guid(CStr(value))
                End If
            End If
        End Set
    End Property

#Region "Accesso diretto in modifica"
    '----------------------------------------------------------------
    'BEGIN >>>>>>>>>> ACCESSO DIRETTO IN MODIFICA    ---------------
    '----------------------------------------------------------------
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            ' The result is computed once and cached in cAutMin. Later calls return the same
            ' instance even if the user's role changes.
            If cAutMin Is Nothing Then
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Ospite Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Tecnico Then
                    ' The base relations are loaded before GUIDP_Azienda or GUIDP_Progetto is read
                    ' for the grant below.
                    MyBase.proLoadRelazioni()
                    cAutMin = clUtente.LibreriaAutorizzazioni(12374)
                    ' A guest is granted authorization 12374 on the company GUID, and a technician
                    ' on the project GUID. The library object itself is changed.
                    If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Ospite Then
                        'Il progetto è dell'azienda
                        cAutMin.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Consenti
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Consenti
                    End If
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(12305)
                End If
            End If
            ' If the library lookup gave Nothing, the base requirement is used instead, so the
            ' getter never caches Nothing once the base returns a value.
            If cAutMin Is Nothing Then cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            Return cAutMin
        End Get
    End Property

    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            ' Only guests and technicians holding authorization 12374 get the extra handling here.
            ' Every other value is passed straight to the base.
            If clUtente.CurrentUser.Ruolo = enRuoliUtente.Tecnico Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Ospite Then
                If value.ID = 12374 Then
                    If value.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Consenti Then
                        Me.proLoadRelazioni()
                        ' The object GUID is marked Consenti only when the object GUID is already
                        ' allowed, company or project is allowed, and the form is in object mode.
                        If ((value.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Consenti) Or (value.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Consenti)) AndAlso Me.Parameters.ObjectGUID <> Guid.Empty Then
                            value.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Consenti
                        End If
                    End If
                End If
            End If
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property
    '--- Disabilita controlli
    Public Overrides Property EnableControls() As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Set(ByVal value As Boolean)
            ' The flag is stored before the widgets are toggled, so the SelectedNode and FSProfile
            ' setters read the new value. The preview labels are enabled here without the
            ' preview-size check that the FSProfile setter applies.
            Me.boEnableControls = value
            Me.barStruttura.Enabled = value
            Me.barTitolo.Enabled = value
            Me.barTipo.Enabled = value
            Me.labAnteprimaScegli.Enabled = value
            Me.labAnteprimaDefault.Enabled = value
            Me.rtfEditorNote.ReadOnlyText = Not value
        End Set
    End Property
    Public Overrides Sub AbilitaControlli()
        Dim cAut As clAutorizzazioneUtente = Me.AutorizzazioneUtente
        If cAut.ID = 12374 Then
            ' With authorization 12374, editing is enabled when any one of the company, project or
            ' object GUIDs is Consenti. Every other authorization uses the base rule.
            If cAut.ValorePerGUID(Me.GUIDP_Azienda) = enValoreAutorizzazione.Consenti Or cAut.ValorePerGUID(Me.GUIDP_Progetto) = enValoreAutorizzazione.Consenti Or cAut.ValorePerGUID(Me.Parameters.ObjectGUID) = enValoreAutorizzazione.Consenti Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub
    '----------------------------------------------------------------
    ' <<<<<<<<<< END ACCESSO DIRETTO IN MODIFICA         ------------
    '----------------------------------------------------------------
#End Region


    Public Overrides Property isModi() As Boolean
        Get
            ' Tree edits count as unsaved changes even when the base flag is False.
            Return MyBase.isModi Or Me.IsTreeModi
        End Get
        Protected Set(ByVal value As Boolean)
            ' The setter only changes the base flag, so assigning False here does not clear
            ' IsTreeModi.
            MyBase.isModi = value
        End Set
    End Property

    Public Property IsTreeModi() As Boolean
        Get
            Return Me.boIsTreeModi
        End Get
        Private Set(ByVal value As Boolean)
            ' The change delegate is invoked only on a real transition. In the code shown, the
            ' flag is only ever set to True.
            If value <> Me.boIsTreeModi Then
                Me.boIsTreeModi = value
                If Not MyBase.IsModiChangedDelegate Is Nothing Then MyBase.IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Plain backing stores for the project and company GUIDs. They are filled through the "GUIDP"
    ''' and "GUIDP_AZIENDA" extra parameters and read by the authorization members.
    ''' </summary>
    Protected Property GUIDP_Progetto() As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Set(ByVal value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property
    Protected Property GUIDP_Azienda() As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Set(ByVal value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

#End Region

#Region "Funzioni"

    '----------------------------------------------------------------
    'Abilito il sync della selezione
    '----------------------------------------------------------------
    Protected Property GUIDSelected() As Guid
        Get
            Return gGUIDSelected
        End Get
        Set(ByVal value As Guid)
            gGUIDSelected = value
            ' With isSync off or an empty GUID, the value is only stored. Nodes.Find searches all
            ' levels by node Name, and AggiungiNodo names each node after its GUID string.
            If isSync AndAlso gGUIDSelected <> Guid.Empty Then
                Dim aNodes As TreeNode() = tvStruttura.Nodes.Find(gGUIDSelected.ToString, True)
                For Each rNode As TreeNode In aNodes
                    If Not rNode Is Nothing Then
                        rNode.Expand()
                        rNode.EnsureVisible()
                        ' When several nodes match, each one is expanded, and the last match found
                        ' ends up selected.
                        tvStruttura.SelectedNode = rNode
                    End If
                Next
            End If
        End Set
    End Property

    Public Property SelectedNode() As clNodoFT
        Get
            Return nSelectedNode
        End Get
        Set(ByVal value As clNodoFT)
            ' Assigning Nothing stores Nothing but leaves the text boxes and buttons showing the
            ' previous node.
            nSelectedNode = value
            If Not nSelectedNode Is Nothing Then
                ' The TextChanged handlers are detached while the boxes are filled, so loading a
                ' node is not treated as a user edit, and reattached afterwards.
                RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                RemoveHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
                txtCodice.Text = nSelectedNode.CI
                txtTitolo.Text = nSelectedNode.Title
                ' The code is locked only on system chapters, while the title is locked on every
                ' system node.
                txtCodice.ReadOnly = nSelectedNode.IsSistema And nSelectedNode.IsCapitolo
                txtTitolo.ReadOnly = nSelectedNode.IsSistema
                ' The tree-move buttons need both a non-system node and EnableControls, so
                ' EnableControls must be set before the node is assigned.
                buTreeLeft.Enabled = Not nSelectedNode.IsSistema And EnableControls
                buTreeRight.Enabled = Not nSelectedNode.IsSistema And EnableControls
                AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                AddHandler txtTitolo.TextChanged, AddressOf txt_TextChanged
                priRefreshDatiDocumento()
            End If
        End Set
    End Property

    '----------------------------------------- Gestisce i riferimenti al FS
    Public Property FSProfile() As clFileSharingProfile
        Get
            Return cFSProfile
        End Get
        Set(ByVal value As clFileSharingProfile)
            ' Only an enabled profile is kept. Nothing or a disabled profile clears cFSProfile and
            ' hides the info panel, leaving the preview labels as they were.
            If Not value Is Nothing AndAlso value.Enabled Then
                cFSProfile = value
                panFSInfo.Visible = True
                panFSInfo.Text = cFSProfile.Server
                panFSInfo.ToolTipText = cFSProfile.ToString
                ' The preview labels are enabled only when the profile allows preview uploads,
                ' that is UploadMaxPreviewSize is non-zero, and editing is enabled.
                labAnteprimaDefault.Enabled = cFSProfile.UploadMaxPreviewSize <> 0 And EnableControls
                labAnteprimaScegli.Enabled = cFSProfile.UploadMaxPreviewSize <> 0 And EnableControls
            Else
                cFSProfile = Nothing
                panFSInfo.Visible = False
            End If
        End Set
    End Property

    Public Function AggiungiNodo(ByVal iQta As Integer, ByVal boCapitolo As Boolean, ByVal iPos As frmToolAggiungi.eOKClickedEventArgs.enPosizione) As Boolean
        Dim boRet As Boolean
        Dim rParent As clNodoFT = Nothing
        Dim rPrev As clNodoFT = Nothing
        Dim iIco As Integer = 0
        ' Without a selected node, every position falls back to appending at the root.
        If Not iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.InFondo AndAlso tvStruttura.SelectedNode Is Nothing Then
            iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.InFondo
        End If
        Select Case iPos
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                rParent = TryCast(tvStruttura.SelectedNode, clNodoFT)
                ' GetNodeCount(False) counts only direct children, and rPrev is set to the last
                ' existing child.
                If Not rParent Is Nothing AndAlso rParent.GetNodeCount(False) > 0 Then
                    rPrev = TryCast(rParent.Nodes(rParent.Nodes.Count - 1), clNodoFT)
                End If
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo
                rPrev = TryCast(tvStruttura.SelectedNode, clNodoFT)
                If Not rPrev Is Nothing AndAlso Not rPrev.Parent Is Nothing Then
                    rParent = rPrev.Parent
                    ' After the last child of a parent, switching to Dentro appends to that
                    ' parent, which gives the same result as inserting after it.
                    If rParent.LastNode Is rPrev Then iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                End If
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima
                rPrev = TryCast(tvStruttura.SelectedNode, clNodoFT)
                If Not rPrev Is Nothing Then
                    If Not rPrev.Parent Is Nothing Then rParent = rPrev.Parent
                End If
            Case Else
                If tvStruttura.GetNodeCount(False) > 0 Then
                    rPrev = TryCast(tvStruttura.Nodes(tvStruttura.Nodes.Count - 1), clNodoFT)
                End If
        End Select

        ' Each new node in the loop is either a chapter ("CAP") or a user document ("USR"). Its
        ' icon is looked up by key in the 16x16 library, and ImageList.IndexOfKey gives -1 when
        ' the key is missing.
        For i As Integer = 1 To iQta
            Dim rNew As New clNodoFT
            If boCapitolo Then
                rNew.GroupName = "CAP"
                rNew.Title = BaseApp.GetString("Nuova sezione")
                iIco = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTCAPZZZ")
            Else
                rNew.GroupName = "USR"
                rNew.Title = BaseApp.GetString("Nuovo documento")
                iIco = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTZZZZZZ")
            End If
            rNew.GUID = Guid.NewGuid
            ' The GUID string is used as the node Name so that GUIDSelected can find the node with
            ' Nodes.Find.
            rNew.Name = rNew.GUID.ToString
            Select Case iPos
                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                    rParent.Nodes.Add(rNew)
                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo
                    If rParent Is Nothing Then
                        ' Adding i keeps the new nodes in creation order. Example: with the
                        ' selection at index 2 and iQta 3, the nodes go to 3, 4 and 5.
                        tvStruttura.Nodes.Insert(rPrev.Index + i, rNew)
                    Else
                        rParent.Nodes.Insert(rPrev.Index + i, rNew)
                    End If
                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima
                    If rParent Is Nothing Then
                        ' The same index is reused each time because every insert pushes rPrev
                        ' down by one. Example: rPrev at 2 gets new nodes at 2 and then 3, both
                        ' ahead of it and in creation order.
                        tvStruttura.Nodes.Insert(rPrev.Index, rNew)
                    Else
                        rParent.Nodes.Insert(rPrev.Index, rNew)
                    End If
                Case Else
                    tvStruttura.Nodes.Add(rNew)
            End Select
            rNew.Text = rNew.Text
            rNew.ImageIndex = iIco
            rNew.SelectedImageIndex = rNew.ImageIndex
            boRet = True
        Next
        ' The tree is flagged as modified even when iQta is 0. In that case the method returns
        ' False because boRet was never set.
        Me.IsTreeModi = True
        Return boRet
    End Function
    Public Sub SpostaNodo(ByVal boIncremento As Boolean, ByVal boLivello As Boolean)
        If Not Me.SelectedNode Is Nothing Then
            Try
                ' A move inserts a copy carrying the same GUID at the target and then removes the
                ' original by index. The copy then becomes the tree selection.
                Dim rNew As clNodoFT = Me.SelectedNode.DuplicateNode(Me.SelectedNode.GUID)
                Dim iOld As Integer = -1
                Dim iNewPos As Integer = -1
                If Not boLivello Then
                    If boIncremento Then
                        iOld = Me.SelectedNode.Index
                        If Not Me.SelectedNode.NextNode Is Nothing Then
                            If Not Me.SelectedNode.NextNode.NextNode Is Nothing Then
                                ' Moving down inserts the copy before the node two places ahead,
                                ' and the original keeps iOld. Example: A(0) B(1) C(2) with A
                                ' selected: the copy goes in at 2, index 0 is removed, and the
                                ' order becomes B A C.
                                iNewPos = Me.SelectedNode.NextNode.NextNode.Index
                            Else
                                ' When the next sibling is the last one, the copy is appended at
                                ' iOld + 2. Example: A(0) B(1) becomes A B A', and removing 0
                                ' leaves B A'.
                                iNewPos = iOld + 2
                            End If
                        End If
                    Else
                        iOld = Me.SelectedNode.Index
                        If Not Me.SelectedNode.PrevNode Is Nothing Then
                            iNewPos = Me.SelectedNode.PrevNode.Index
                            ' Inserting above the original pushes it one place down, so it is
                            ' removed at iOld + 1. Example: A B C with C selected gives A C' B C,
                            ' and index 3 is removed.
                            iOld = iOld + 1
                        End If
                    End If
                    ' The first node moving up and the last node moving down leave iNewPos at -1,
                    ' so nothing moves.
                    If iNewPos >= 0 And iOld >= 0 Then
                        Me.tvStruttura.SuspendLayout()
                        If Me.SelectedNode.Parent Is Nothing Then
                            Me.tvStruttura.Nodes.Insert(iNewPos, rNew)
                            Me.tvStruttura.Nodes.RemoveAt(iOld)
                        Else
                            CType(Me.SelectedNode.Parent, clNodoFT).Nodes.Insert(iNewPos, rNew)
                            CType(Me.SelectedNode.Parent, clNodoFT).Nodes.RemoveAt(iOld)
                        End If
                        Me.tvStruttura.SelectedNode = rNew
                    End If
                    ' SelectedNode is reassigned from the tree selection whether or not a move
                    ' happened, which refreshes the edit fields.
                    Me.SelectedNode = CType(Me.tvStruttura.SelectedNode, clNodoFT)
                    Me.tvStruttura.Select()
                Else
                    'Scambia direttamente tra capitoli
                    If boIncremento Then
                        iOld = Me.SelectedNode.Index
                        If Not Me.SelectedNode.NextNode Is Nothing Then
                            Dim boTrovato As Boolean = False
                            ' Moving down a level searches the following siblings for the first
                            ' chapter. The node becomes that chapter's first child; if no chapter
                            ' follows, nothing moves.
                            Dim rNext As clNodoFT = TryCast(Me.SelectedNode.NextNode, clNodoFT)
                            Do
                                If rNext Is Nothing Then
                                    boTrovato = True
                                ElseIf rNext.IsCapitolo Then
                                    iNewPos = rNext.Index
                                    boTrovato = True
                                Else
                                    rNext = CType(rNext.NextNode, clNodoFT)
                                End If
                            Loop Until boTrovato
                        End If
                    Else
                        iOld = Me.SelectedNode.Index
                        ' Moving up a level targets the parent's index, so the node lands just
                        ' before its old parent in the grandparent's list, or among the roots. A
                        ' root node cannot move up a level.
                        If Not Me.SelectedNode.Parent Is Nothing Then iNewPos = CType(Me.SelectedNode.Parent, clNodoFT).Index
                    End If
                    If iNewPos >= 0 And iOld >= 0 Then
                        Me.tvStruttura.SuspendLayout()
                        If boIncremento Then
                            If Me.SelectedNode.Parent Is Nothing Then
                                ' The target chapter comes after the original, so removing at iOld
                                ' does not shift it.
                                Me.tvStruttura.Nodes(iNewPos).Nodes.Insert(0, rNew)
                                Me.tvStruttura.Nodes.RemoveAt(iOld)
                            Else
                                CType(Me.SelectedNode.Parent, clNodoFT).Nodes(iNewPos).Nodes.Insert(0, rNew)
                                CType(Me.SelectedNode.Parent, clNodoFT).Nodes.RemoveAt(iOld)
                            End If

                        Else
                            If Not Me.SelectedNode.Parent Is Nothing Then
                                If Me.SelectedNode.Parent.Parent Is Nothing Then
                                    Me.tvStruttura.Nodes.Insert(iNewPos, rNew)
                                Else
                                    CType(Me.SelectedNode.Parent.Parent, clNodoFT).Nodes.Insert(iNewPos, rNew)
                                End If
                                CType(Me.SelectedNode.Parent, clNodoFT).Nodes.RemoveAt(iOld)
                            End If
                        End If
                        Me.tvStruttura.SelectedNode = rNew
                    End If
                    Me.SelectedNode = CType(Me.tvStruttura.SelectedNode, clNodoFT)
                    Me.tvStruttura.Select()

                End If
                ' The tree is flagged as modified after any attempt that did not throw, including
                ' one that moved nothing.
                Me.IsTreeModi = True
            Catch ex As Exception
                Me.tvStruttura.ResumeLayout()
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                Me.tvStruttura.ResumeLayout()
            End Try
        End If
    End Sub


    Public Function ResourceNew(ByVal sTipo As String) As Boolean
        Dim boRet As Boolean = False
        Try
            Dim boCreaNuovo As Boolean = True
            Dim boCancella As Boolean = False
            ' An already loaded blob row takes precedence. Otherwise the blob linked from the
            ' external-document row is used, if there is one.
            If rowBLOB Is Nothing AndAlso Not rowES Is Nothing AndAlso Not rowES.fraBLOBRow Is Nothing Then
                rowBLOB = rowES.fraBLOBRow
            End If
            ' With file sharing, uploading must be allowed. Otherwise event 9915 is raised with
            ' the profile's CI and the method returns False without changes.
            If Not FSProfile Is Nothing Then
                If FSProfile.CanUpload Then
                    If Not rowBLOB Is Nothing Then
                        ' Replacing an existing shared file needs event 12330 plus a yes answer,
                        ' and only then is the old blob row deleted. A no, or the event not being
                        ' raised, ends with True and nothing changed.
                        If BaseApp.Current.EventMan.Generate(12330) Then
                            If BaseApp.Current.EventMan.Display = Log.enMsgBoxResult.yes Then
                                boCancella = True
                                boCreaNuovo = True
                            Else
                                boCreaNuovo = False
                                boRet = True
                            End If
                        Else
                            boCreaNuovo = False
                            boRet = True
                        End If
                    End If
                Else
                    BaseApp.Current.EventMan.Generate(9915, FSProfile.CI)
                    boCreaNuovo = False
                End If
            Else
                ' Without file sharing, an existing document is confirmed with event 12331. The
                ' old blob row is then kept and reused, because boCancella stays False. If the
                ' event is not raised, creation still goes ahead.
                If Not rowBLOB Is Nothing OrElse Not rowES Is Nothing Then
                    If BaseApp.Current.EventMan.Generate(12331) Then
                        If BaseApp.Current.EventMan.Display = Log.enMsgBoxResult.yes Then
                            boCreaNuovo = True
                        Else
                            boCreaNuovo = False
                            boRet = True
                        End If
                    End If
                End If
            End If
            If boCreaNuovo Then
                Dim ds As cemfuDataSet = Me.ConsumerDataSource
                'Mai con FS
                Dim boUseExtDlg As Boolean = If(FSProfile Is Nothing, My.Settings.FTExtendedDialog, False)
                Dim boLinkFile As Boolean = If(FSProfile Is Nothing, My.Settings.FTLinkFile, False)

                Dim sFile As String = String.Empty
                ' A cancelled dialog or an empty path returns True and leaves every row untouched.
                If priOpenDialog(boUseExtDlg, sTipo, sFile, boLinkFile) = DialogResult.OK AndAlso Not String.IsNullOrEmpty(sFile) Then
                    'Nuovo file 
                    If Not rowBLOB Is Nothing Then
                        'Elimina il record orfano per il file da eliminare
                        If boCancella Then
                            rowBLOB.Delete()
                            rowBLOB = Nothing
                            priRefreshDatiDocumentoEsterno()
                        End If
                    End If
                    ' A new external-document row takes rowFT's GUID, so the two rows are paired
                    ' one to one. The blob reference is reset so that a fresh blob row is created
                    ' and linked to it.
                    If rowES Is Nothing Then
                        rowES = ds.docFTEsterno.NewdocFTEsternoRow
                        rowES.GUID = rowFT.GUID
                        rowES.dtDoc = Now
                        rowES.SetdtFineNull()
                        rowES.flCifrato = False
                        rowES.flCompresso = False
                        rowES.flPwdLettura = False
                        rowES.flPwdScrittura = False
                        ds.docFTEsterno.AdddocFTEsternoRow(rowES)
                        rowBLOB = Nothing
                    End If

                    rowFT.Tipo = sTipo
                    ' A new blob row gets its own GUID, and the external row points to it through
                    ' GUIDF_fraBLOB before the blob is added to the dataset.
                    If rowBLOB Is Nothing Then
                        rowBLOB = ds.fraBLOB.NewfraBLOBRow
                        rowBLOB.GUID = Guid.NewGuid
                        rowBLOB.SYS = False
                        rowES.GUIDF_fraBLOB = rowBLOB.GUID
                        ds.fraBLOB.AddfraBLOBRow(rowBLOB)
                    End If
                    rowBLOB.Tipo = sTipo

                    ' The node's group and icon follow the new type. The icon is derived from
                    ' rowFT after its Tipo has been set above.
                    DirectCast(Me.SelectedNode, dbTreeNode).GroupName = sTipo
                    Me.SelectedNode.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(rowFT)
                    Me.SelectedNode.SelectedImageIndex = Me.SelectedNode.ImageIndex

                    ' With a sharing profile the file is uploaded; otherwise it is handled locally
                    ' under a wait cursor, and boLinkFile decides whether it is linked.
                    If Not FSProfile Is Nothing Then
                        boRet = Me.priObjectUpload(sTipo, sFile)
                    Else
                        Using New clWaitCursor
                            boRet = Me.priObjectEdit(sTipo, sFile, boLinkFile)
                        End Using
                    End If

                    priRefreshDatiDocumentoEsterno()
                Else
                    boRet = True
                End If
            End If
        Catch ex As Exception
            ' Any exception is reported through the event manager and makes the method return
            ' False.
            boRet = False
            BaseApp.Current.EventMan.Generate(ex)
        End Try
        Return boRet
    End Function
    Public Function NoteConvert() As Boolean
        Dim boRet As Boolean = False
        Try
            Dim boSostituisci As Boolean = False
            ' Conversion only applies when the external row has a blob with data. In every other
            ' case the method returns True and changes nothing.
            If Not rowES Is Nothing AndAlso Not rowBLOB Is Nothing AndAlso Not rowBLOB.IsDSNull Then
                ' If event 12331 is not raised, neither branch runs, and the method returns False
                ' with no change.
                If BaseApp.Current.EventMan.Generate(12331) Then
                    If BaseApp.Current.EventMan.Display = Log.enMsgBoxResult.yes Then
                        boSostituisci = True
                    Else
                        boSostituisci = False
                        boRet = True
                    End If
                End If
            Else
                boRet = True
            End If
            If boSostituisci Then
                rowES.dtDoc = Now
                rowES.SetdtFineNull()
                rowES.SetFirmaNull()
                rowES.flCifrato = False
                rowES.flCompresso = False
                rowES.flPwdLettura = False
                rowES.flPwdScrittura = False
                ' The blob link is cleared, but the blob row itself stays in the dataset. Its DS
                ' content is first copied into PercorsoRisorsa as the new RTF text.
                rowES.SetGUIDF_fraBLOBNull()
                rowES.SetMansioneNull()
                rowES.PercorsoRisorsa = rowBLOB.DS

                rowFT.Tipo = "RTF"
                ' Dropping the reference makes the refresh below treat the document as having no
                ' blob.
                rowBLOB = Nothing

                DirectCast(Me.SelectedNode, dbTreeNode).GroupName = "RTF"
                Me.SelectedNode.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(rowFT)
                Me.SelectedNode.SelectedImageIndex = Me.SelectedNode.ImageIndex


                priRefreshDatiDocumentoEsterno()
                boRet = True
            End If
        Catch ex As Exception
            boRet = False
            BaseApp.Current.EventMan.Generate(ex)
        End Try
        Return boRet
    End Function

    Public Function ResourceOpen(ByVal boReadonly As Boolean, ByVal boOpenWith As Boolean) As Boolean
        Dim boRet As Boolean
        Dim bcmd As String = "open"
        ' The verb becomes "openas" when an open-with choice is wanted.
        If boOpenWith Then bcmd = bcmd & "as"
        If Not Me.ResourceExecute(boReadonly, bcmd) Then
            ' After a failed first attempt, a yes answer from EventMan.Display retries with
            ' "notepad.exe". A no answer returns False, and the result of the retry is returned as
            ' is.
            If BaseApp.Current.EventMan.Display = Framework.Core.Log.enMsgBoxResult.yes Then
                boRet = Me.ResourceExecute(boReadonly, "notepad.exe")
            End If
        Else
            boRet = True
        End If
        Return boRet
    End Function

#End Region

End Class
