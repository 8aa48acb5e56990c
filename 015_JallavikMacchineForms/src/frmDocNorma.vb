' Edits one Norma record as a tree of chapters and requirements, where each node is a clNodoNorma
' and each requirement is a row of the Requisito child table that stores the hierarchy as nested
' intervals in NodoSX and NodoDX. On load, priLoadProperties reads the record's SYS flag and type,
' and priGetDS rebuilds the tree from the rows sorted by NodoSX. Selecting a node goes through the
' SelectedNode setter, which fills the code and title boxes and then calls priRefreshDatiRequisito
' to bind rowRequisito, the RTF editor and the norm boxes. Tree edits change only the nodes and
' raise IsTreeModi, while the editor and norm boxes write straight into rowRequisito. Before each
' update, priSetDS renumbers the whole tree back into Requisito.
#Region "Imports"
Imports System.ComponentModel
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Controls
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
#End Region

<CALVIVANWindow("Norma.doc", False)> _
Partial Public Class frmDocNorma
    Inherits frmDoc
    Implements ISupportsEdit

#Region "Private/protected vars"
    ''' <summary>
    ''' Detached copy held by Copy and inserted by Paste; after each paste it is replaced with a new
    ''' duplicate so it can be pasted again.
    ''' </summary>
    Private nNodoClipboard As clNodoNorma

    ''' <summary>
    ''' Requisito row of the node shown on screen, or Nothing for no selection or a chapter without
    ''' a row; the norm and RTF change handlers write into it.
    ''' </summary>
    Private rowRequisito As cemfuDataSet.RequisitoRow
    Private snPercentToolBar As Single = 0.0!

    ''' <summary>
    ''' Created with the form, but only docked into panEditor during Load.
    ''' </summary>
    Private rtfEditorRequisito As New rtfEditor
    ''' <summary>
    ''' Created on first use by mnuNewAva; WithEvents so that its eOKClicked and FormClosing events
    ''' reach the handlers below.
    ''' </summary>
    Private WithEvents frmTool As frmToolAggiungi
    ''' <summary>
    ''' Cache for AutorizzazioneMinimaRichiesta, filled on the first read.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Backing value of EnableControls; rowRequisito is written only while it is True.
    ''' </summary>
    Private boEnableControls As Boolean = True
#End Region

#Region "Properties"
    ''' <summary>
    ''' The dataset and report manager are created before MyBase.Init runs, so the base
    ''' initialisation already finds them set.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        Dim Ret As Boolean

        Me.ConsumerDataSource = New cemfuDataSet
        ' The report language falls back to "it" when the application has no localisation;
        ' otherwise it is lower-cased, for example "EN" becomes "en".
        Me.ReportManager = New clReportMan(DataMemberTable, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
        AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        ' The handler is attached first, so every report prepared through this manager passes
        ' through ReportManager_ePreparingDataForReport; FormClosed detaches it again.
        ReportManager.InitAutorizzazioni(11834, 11835, AutorizzazioneUtente)

        Ret = MyBase.Init()

        Return Ret
    End Function

    ''' <summary>
    ''' Permette di attivare un Form con argomenti
    ''' </summary>
    ''' <param name="args">Argomenti da inviare al Form</param>
    ''' <returns>True se è stata gestita l'attivazione<para>False in caso contrario</para></returns>
    ''' <remarks>Il messaggio ActivateWithParameters non deve eseguire attività di OpenDoc.</remarks>
    Public Overrides Function ActivateWithParameters(args As FormManager.Events.OpenDocFormEventArgs) As Boolean
        ' Only selects a child node in an already synchronised document and always returns False,
        ' so the activation counts as unhandled and no document is opened here.
        Dim oParam As Object = Nothing
        Try ' Gestione dell'intercettazione per future implementazion...
            ' Deprecato -> Compatibilità con il passato.
            If Me.isSync Then
                If CType(args, FormManager.Events.OpenFormEventArgs).Parameters.TryGetValue(FormManager.Enums.enDefaultParameters.ObjectGuidChild.ToString(), oParam) Then
                    If oParam IsNot Nothing AndAlso TypeOf oParam Is Guid Then
                        Dim gChild As Guid = CType(oParam, Guid)
                        If gChild <> Guid.Empty Then
                            ' Supporta l'identificazione di Capitoli e Requisiti.
                            Using New clWaitCursor
                                ' Tree nodes built by priGetDS carry their GUID string as Name, so
                                ' this search through every level finds chapters and requirements
                                ' alike.
                                Dim Nodes() As TreeNode = tvStruttura.Nodes.Find(gChild.ToString(), True)
                                For Each nNode As TreeNode In Nodes
                                    If nNode IsNot Nothing Then
                                        nNode.Expand()
                                        nNode.EnsureVisible()
                                        tvStruttura.SelectedNode = nNode
                                    End If
                                Next
                            End Using
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        ' Any error is logged and swallowed, so activation never throws.
        Return False
    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            ' The data factory reads its configuration from the folder of the running application.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Also passed to the report manager in Init as the table to report on.
            Return "Norma"
        End Get
    End Property

    Protected Overrides Sub proUpdateTitle()
        ' A new document (empty ObjectGUID) is titled with its localised type name, such as
        ' "Direttiva"; a saved one uses its CI.
        Dim sValue As String = If(Me.Parameters.ObjectGUID = Guid.Empty, Me.GetTipologiaDS, Me.CI)
        Me.Text = sValue
        Me.TabText = sValue
    End Sub

    ''' <summary>
    ''' Evento Raised quando il Form viene chiamata da un Parent e devono essere mostrate
    ''' dall'oggetto figlio cui punta.
    ''' </summary>
    ''' <returns>True se Trovato<para>False se il Form dovrà gestire errori o messaggi di prossibiltà</para></returns>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim boRetValue As Boolean = False
        Try
            ' Continua con il metodo Standard
            boRetValue = MyBase.proEnsureVisibleInTree()
            If Not boRetValue Then
                ' Fallback when the base lookup fails: the window manager searches the Norma table
                ' for this document's GUID.
                boRetValue = FormManager.FormManager(Of WinManager.WinManager).Current.EnsureVisibleInTree("Norma", Me.Parameters.ObjectGUID, False, False)
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boRetValue
    End Function

    ''' <summary>
    ''' Gestione della Chiusura del Form Documento
    ''' </summary>
    ''' <returns>True se l'errore è generato a livello centralizato<para>False altrimenti</para></returns>
    Protected Overrides Function proERRUnsaved() As Boolean
        Dim boRetValue As Boolean

        ' Checklists raise a different unsaved-changes message; both messages get the document's
        ' CI as their argument.
        If Me.Tipologia = "CKL" Then
            'Norma.DocClose.Unsaved.Check 
            boRetValue = BaseApp.Current.EventMan.Generate(11851, {Me.CI})
        Else
            ' Norma.DocClose.Unsaved
            boRetValue = BaseApp.Current.EventMan.Generate(11850, {Me.CI})
        End If

        Return boRetValue
    End Function


    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            ' Looked up by ID from the authorisation library on the first read only.
            If cAutMin Is Nothing Then
                cAutMin = clUtente.LibreriaAutorizzazioni(11704) '  Norma.Edit
            End If

            ' When the library has no such entry, the base class's minimum authorisation is cached
            ' instead.
            If cAutMin Is Nothing Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return cAutMin
        End Get

    End Property

    Public Overrides Function GeneraMostraErrore() As enAutorizzazioneElevata
        Dim iRet As enAutorizzazioneElevata

        ' Only the authorisation looked up above triggers the prompt that asks another user to
        ' grant it; any other minimum uses the base behaviour.
        Select Case Me.AutorizzazioneMinimaRichiesta.ID
            Case 11704 '  Norma.Edit
                iRet = Users.clUtente.CurrentUser.GetAuthorizationFromAnotherUser(Me.AutorizzazioneMinimaRichiesta.ID, Me.AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString())
            Case Else
                iRet = MyBase.GeneraMostraErrore()
        End Select


        Return iRet
    End Function

    Public Overrides Function ControllaCondizioni() As Boolean
        Dim Ret As Boolean

        ' The form can open only when the database passes the revision check for this value.
        Ret = BaseApp.Current.EventMan.DBRevisionCheck(29)

        Return Ret
    End Function

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property EnableControls() As Boolean
        Get
            Return boEnableControls
        End Get
        Set(value As Boolean)
            ' Locks or unlocks every editing surface at once: both toolbars, the RTF editor and
            ' the four norm boxes.
            boEnableControls = value
            barTitolo.Enabled = value
            barStruttura.Enabled = value
            rtfEditorRequisito.ReadOnlyText = Not value
            txtNormeA.ReadOnly = Not value
            txtNormeRiferimento.ReadOnly = Not value
            txtNormeC.ReadOnly = Not value
            txtNormeCENELEC.ReadOnly = Not value
        End Set
    End Property

    ''' <summary>
    ''' Permette di AUTORIZZARE tutte le componenti del Form
    ''' </summary>
    ''' <remarks>La Modalità consente l'inserimento di Documenti</remarks>
    Public Overrides Sub AbilitaControlli()
        ' With this authorisation the document is editable, but only the norm data and requirement
        ' text can change: code, title and the structure toolbar stay locked.
        If AutorizzazioneUtente.ID = 11754 Then ' [codPERM_MODIFICA_NORME_RE_CEIT]
            ' in edit mod
            Me.EnableControls = True
            'in caso di modifica informazioni norme da parte del CEIT non tutti i field in documento sono modificabili
            txtTitolo.ReadOnly = True
            txtCodice.ReadOnly = True
            barStruttura.Enabled = False
        Else
            ' Every other authorisation gets the base class's handling.
            MyBase.AbilitaControlli()
        End If
    End Sub

    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property isModi As Boolean
        Get
            ' The document counts as modified when either the base fields or the tree changed, so
            ' tree-only edits still trigger the unsaved-changes check.
            Return MyBase.isModi Or Me.IsTreeModi
        End Get
        Protected Set(value As Boolean)
            ' Sets only the base flag; IsTreeModi is cleared separately by priSetDS after the tree
            ' is written back.
            MyBase.isModi = value
        End Set
    End Property

    Public Property IsTreeModi As Boolean
        Get
            Return boIsTreeModi
        End Get
        Private Set(value As Boolean)
            ' The change notification fires only on a real transition, so repeated True
            ' assignments during a batch of edits notify once.
            If value <> boIsTreeModi Then
                boIsTreeModi = value
                If IsModiChangedDelegate IsNot Nothing Then
                    IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property
    Private boIsTreeModi As Boolean = False

    Public Property SelectedNode() As clNodoNorma
        Get
            Return nSelectedNode
        End Get
        Set(value As clNodoNorma)
            nSelectedNode = value

            If nSelectedNode IsNot Nothing Then

                ' The handlers are detached while the boxes are filled; otherwise showing the
                ' computed index would store it on the node as a typed CI and mark the tree
                ' modified.
                RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                RemoveHandler txtTitolo.TextChanged, AddressOf txt_TextChanged

                Me.txtCodice.Text = nSelectedNode.CompleteIndex
                Me.txtTitolo.Text = nSelectedNode.Title

                AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                AddHandler txtTitolo.TextChanged, AddressOf txt_TextChanged

                ' Reloads the requirement text and norm fields for the new node, creating its row
                ' when needed.
                priRefreshDatiRequisito()
            Else
                ' With no selection, both the requirement panel and the code/title bar are hidden.
                Me.panRequisito.Visible = False
                Me.barTitolo.Visible = False
            End If
        End Set
    End Property
    Private nSelectedNode As clNodoNorma

    Protected Property IsSYS As Boolean
        Get
            Return boIsSYS
        End Get
        Set(value As Boolean)
            boIsSYS = value
            ' A SYS document keeps its structure fixed: every tree toolbar button is disabled, and
            ' CanPaste and CanDelete also refuse while the flag is set.
            Me.buTreeNew.Enabled = Not IsSYS
            Me.buTreeDown.Enabled = Not IsSYS
            Me.buTreeLeft.Enabled = Not IsSYS
            Me.buTreeRight.Enabled = Not IsSYS
            Me.buTreeTools.Enabled = Not IsSYS
            Me.buTreeUp.Enabled = Not IsSYS
        End Set
    End Property
    Private boIsSYS As Boolean = False

    Protected Property Tipologia() As String
        Get
            Return sTipologia
        End Get
        Set(value As String)
            sTipologia = value
            Dim sTmp As String
            ' A checklist relabels the fields and uses only the first norm box; every other type
            ' gets Enter navigation between the four norm boxes.
            If sTipologia = "CKL" Then
                labCEN.Text = BaseApp.GetString("Commenti | Altro")
                sTmp = BaseApp.GetString("Norme") & ":"
                labNormeA.Text = sTmp
            Else
                AddHandler txtNormeA.KeyDown, AddressOf txtNorme_KeyDown
                AddHandler txtNormeRiferimento.KeyDown, AddressOf txtNorme_KeyDown
                AddHandler txtNormeC.KeyDown, AddressOf txtNorme_KeyDown
            End If

        End Set
    End Property
    Private sTipologia As String = String.Empty

    Protected Function GetTipologiaDS() As String
        Dim sValue As String

        ' The comparison ignores case, so "dir" and "DIR" both map to "Direttiva"; an empty or
        ' unknown code maps to "Norma".
        Select Case sTipologia.ToUpperInvariant()
            Case "DIR"
                sValue = BaseApp.GetString("Direttiva")
            Case "REG"
                sValue = BaseApp.GetString("Regolamento")
            Case "CKL"
                sValue = BaseApp.GetString("Check list")
            Case Else
                sValue = BaseApp.GetString("Norma")
        End Select
        Return sValue
    End Function

#End Region

#Region "Methods"
    ''' <summary>
    ''' Adds iQta new nodes relative to the selected node and numbers them from a reference node:
    ''' appended children continue InnerIndex, while nodes placed before or after a sibling share
    ''' its InnerIndex and count up InnerIndexCopy. Returns True when at least one node was added.
    ''' </summary>
    Public Function AggiungiNodo(iQta As Integer, boCapitolo As Boolean, iPos As frmToolAggiungi.eOKClickedEventArgs.enPosizione, iTipoNumerazione As enTipoNumerazione) As Boolean
        Dim Ret As Boolean
        Dim nPadre As clNodoNorma = Nothing
        Dim nRiferimento As clNodoNorma = Nothing
        Dim iInnerIndex As Integer = 0
        Dim iInnerIndexCopy As Integer = 0
        Dim iIndicePrima As Integer = 0

        ' Without a selection every relative position becomes "append at the root".
        If iPos <> frmToolAggiungi.eOKClickedEventArgs.enPosizione.InFondo AndAlso tvStruttura.SelectedNode Is Nothing Then iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.InFondo

        Select Case iPos
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                nPadre = TryCast(tvStruttura.SelectedNode, clNodoNorma)
                ' The parent's last child is the numbering reference, so new children continue
                ' after it; a parent with no children starts from 0.
                If nPadre IsNot Nothing AndAlso nPadre.GetNodeCount(False) > 0 Then
                    nRiferimento = TryCast(nPadre.Nodes(nPadre.Nodes.Count - 1), clNodoNorma)
                End If
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo
                nRiferimento = TryCast(tvStruttura.SelectedNode, clNodoNorma)
                If nRiferimento IsNot Nothing AndAlso nRiferimento.Parent IsNot Nothing Then
                    nPadre = nRiferimento.Parent

                    ' Inserting after the last child is the same as appending inside the parent,
                    ' so numbering continues InnerIndex instead of creating copies.
                    If nPadre.LastNode Is nRiferimento Then
                        iPos = frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                    End If
                End If
            Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima
                nRiferimento = TryCast(tvStruttura.SelectedNode, clNodoNorma)
                If nRiferimento IsNot Nothing Then
                    ' The new nodes go in at the selected node's index, just before it. A
                    ' first sibling has no previous node, so it is the numbering reference.
                    iIndicePrima = nRiferimento.Index
                    If nRiferimento.PrevNode IsNot Nothing Then
                        nRiferimento = CType(nRiferimento.PrevNode, clNodoNorma)
                    End If

                    If nRiferimento.Parent IsNot Nothing Then
                        nPadre = nRiferimento.Parent
                    End If
                End If

            Case Else
                ' Appending at the root continues from the last root node, or from 0 in an empty
                ' tree.
                If tvStruttura.GetNodeCount(False) > 0 Then
                    nRiferimento = TryCast(tvStruttura.Nodes(tvStruttura.Nodes.Count - 1), clNodoNorma)
                End If
        End Select

        If nRiferimento IsNot Nothing Then
            iInnerIndex = nRiferimento.InnerIndex
            iInnerIndexCopy = nRiferimento.InnerIndexCopy
            ' A reference that is not itself a copy has InnerIndexCopy 0, which is raised to 1 so
            ' that the first new copy gets 2.
            If iInnerIndexCopy = 0 Then iInnerIndexCopy = 1
        End If

        ' Example "after", selected node at index 2 with InnerIndex 5 and copy 0, iQta 3: the
        ' nodes go to indexes 3, 4 and 5, all with InnerIndex 5 and with copies 2, 3 and 4.
        For i As Integer = 1 To iQta
            Dim nNewNode As New clNodoNorma

            nNewNode.IsCapitolo = boCapitolo
            ' Image 0 is the chapter icon and 1 the empty requirement icon, matching the order of
            ' the images loaded in the constructor.
            nNewNode.ImageIndex = If(boCapitolo, 0, 1)
            nNewNode.SelectedImageIndex = nNewNode.ImageIndex
            nNewNode.TipoNumerazione = iTipoNumerazione
            nNewNode.GUID = Guid.NewGuid()

            Select Case iPos
                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro
                    nPadre.Nodes.Add(nNewNode)
                    ' Example: the parent's last child has InnerIndex 4 and iQta is 2, so the new
                    ' children get 5 and 6.
                    nNewNode.InnerIndex = i + iInnerIndex
                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo
                    If nPadre Is Nothing Then
                        ' Each later node goes one place further, keeping the new nodes in order
                        ' right after the reference.
                        Me.tvStruttura.Nodes.Insert(nRiferimento.Index + i, nNewNode)
                    Else
                        nPadre.Nodes.Insert(nRiferimento.Index + i, nNewNode)
                    End If
                    nNewNode.InnerIndex = iInnerIndex
                    nNewNode.InnerIndexCopy = i + iInnerIndexCopy
                Case frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima
                    If nPadre Is Nothing Then
                        ' Insertion starts at the selected node's original index, so with index 2
                        ' and iQta 3 the nodes take 2, 3 and 4 and the selected node moves to 5.
                        Me.tvStruttura.Nodes.Insert(iIndicePrima + i - 1, nNewNode)
                    Else
                        nPadre.Nodes.Insert(iIndicePrima + i - 1, nNewNode)
                    End If
                    nNewNode.InnerIndex = iInnerIndex
                    nNewNode.InnerIndexCopy = i + iInnerIndexCopy
                Case Else
                    Me.tvStruttura.Nodes.Add(nNewNode)
                    ' Root appends continue the last root node's InnerIndex, for example 7 and
                    ' then 8 after a last node numbered 6.
                    nNewNode.InnerIndex = i + iInnerIndex
            End Select
            Ret = True
        Next

        ' Only the nodes exist so far; their Requisito rows are written by priSetDS on the next
        ' save, or earlier when a requirement is selected for editing.
        IsTreeModi = True

        Return Ret
    End Function

    ''' <summary>
    ''' Moves the selected node, with its branch, by inserting a duplicate at the target and
    ''' removing the original; boLivello False moves it among its siblings, and True moves it into
    ''' the next chapter (boIncremento) or out to its parent's level.
    ''' </summary>
    Public Sub SpostaNodo(boIncremento As Boolean, boLivello As Boolean)

        If Me.SelectedNode IsNot Nothing Then
            Try
                Dim nNodo As clNodoNorma = SelectedNode.DuplicateNode(SelectedNode.GUID)
                Dim iNodoSX As Integer
                Dim iNodoDX As Integer

                iNodoDX = -1
                iNodoSX = -1

                ' iNodoSX is the insert index and iNodoDX the index to remove; either one left at
                ' -1 means the node cannot move and the tree is left as it is.
                If boLivello = False Then
                    Dim iQtaNodi As Integer

                    If Me.SelectedNode.Parent Is Nothing Then
                        iQtaNodi = Me.tvStruttura.Nodes.Count - 1
                    Else
                        iQtaNodi = Me.SelectedNode.Parent.Nodes.Count - 1
                    End If

                    If boIncremento Then
                        ' Moving down inserts after the next sibling. Example with four siblings
                        ' and the node at 1: insert at 3, remove 1, and the copy ends up at 2.
                        iNodoDX = Me.SelectedNode.Index

                        If SelectedNode.NextNode IsNot Nothing Then
                            If SelectedNode.NextNode.NextNode IsNot Nothing Then
                                iNodoSX = SelectedNode.NextNode.NextNode.Index
                            Else
                                iNodoSX = iNodoDX + 2
                            End If
                        End If
                    Else
                        ' Moving up inserts before the previous sibling, which pushes the original
                        ' one place on. Example: node at 2, insert at 1, the original is now at 3
                        ' and is removed there.
                        iNodoDX = Me.SelectedNode.Index

                        If Me.SelectedNode.PrevNode Is Nothing Then
                            iNodoSX = -1
                        Else
                            iNodoSX = Me.SelectedNode.PrevNode.Index
                            iNodoDX += 1
                        End If
                    End If

                    ' Porta il controllo nella posizione corretta.
                    If iNodoSX >= 0 And iNodoDX >= 0 Then
                        ' Insert comes before remove, so the selected node and its Parent stay
                        ' valid while the two indexes are used.
                        tvStruttura.SuspendLayout()

                        If Me.SelectedNode.Parent Is Nothing Then
                            Me.tvStruttura.Nodes.Insert(iNodoSX, nNodo)
                            Me.tvStruttura.Nodes.RemoveAt(iNodoDX)
                        Else
                            Me.SelectedNode.Parent.Nodes.Insert(iNodoSX, nNodo)
                            Me.SelectedNode.Parent.Nodes.RemoveAt(iNodoDX)
                        End If

                        Me.tvStruttura.SelectedNode = nNodo
                    End If
                    ' Runs even when nothing moved, so the selection and the node text are
                    ' refreshed in both cases.
                    Me.SelectedNode = CType(Me.tvStruttura.SelectedNode, clNodoNorma)
                    SelectedNode.UpdateText()
                    tvStruttura.Select()
                Else
                    If boIncremento Then
                        ' Moving right searches the following siblings for the first chapter; the
                        ' node becomes that chapter's first child, and with no later chapter it
                        ' stays where it is.
                        iNodoDX = SelectedNode.Index

                        If SelectedNode.NextNode IsNot Nothing Then
                            Dim boFlag As Boolean = False
                            Dim nAlter As clNodoNorma = TryCast(SelectedNode.NextNode, clNodoNorma)

                            Do
                                If nAlter Is Nothing Then
                                    boFlag = True
                                Else
                                    If nAlter.IsCapitolo Then
                                        iNodoSX = nAlter.Index
                                        boFlag = True
                                    Else
                                        nAlter = CType(nAlter.NextNode, clNodoNorma)
                                    End If
                                End If
                            Loop Until boFlag
                        End If
                    Else
                        iNodoDX = SelectedNode.Index

                        If SelectedNode.Parent IsNot Nothing Then
                            ' Moving left uses the parent's index, so the node lands just before
                            ' its parent at the parent's level; a root node cannot move left.
                            iNodoSX = SelectedNode.Parent.Index
                        End If
                    End If

                    ' Porta il controllo nella posizione corretta.
                    If iNodoSX >= 0 And iNodoDX >= 0 Then
                        Me.tvStruttura.SuspendLayout()

                        If boIncremento Then
                            If Me.SelectedNode.Parent Is Nothing Then
                                ' The chapter comes after the node, so removing the original does
                                ' not shift the chapter found above.
                                Me.tvStruttura.Nodes(iNodoSX).Nodes.Insert(0, nNodo)
                                Me.tvStruttura.Nodes.RemoveAt(iNodoDX)
                            Else
                                Me.SelectedNode.Parent.Nodes(iNodoSX).Nodes.Insert(0, nNodo)
                                Me.SelectedNode.Parent.Nodes.RemoveAt(iNodoDX)
                            End If
                        Else
                            If Me.SelectedNode.Parent IsNot Nothing Then
                                If Me.SelectedNode.Parent.Parent Is Nothing Then
                                    ' A parent at the root places the node among the tree's root
                                    ' nodes; otherwise it goes among the grandparent's children.
                                    Me.tvStruttura.Nodes.Insert(iNodoSX, nNodo)
                                Else
                                    Me.SelectedNode.Parent.Parent.Nodes.Insert(iNodoSX, nNodo)
                                End If
                                Me.SelectedNode.Parent.Nodes.RemoveAt(iNodoDX)
                            End If
                        End If

                        Me.tvStruttura.SelectedNode = nNodo
                    End If

                    Me.SelectedNode = CType(Me.tvStruttura.SelectedNode, clNodoNorma)
                    SelectedNode.UpdateText()
                    tvStruttura.Select()
                End If

                ' Set after every attempt, including one where the node did not move.
                Me.IsTreeModi = True
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                tvStruttura.ResumeLayout()
            Finally
                tvStruttura.ResumeLayout()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected node's requirement: its row becomes rowRequisito, its text (DS) is loaded in
    ''' the editor with RTFTextChanged detached (and attached once afterwards), and the norm fields
    ''' follow. A chapter shows only the code and title bar. A requirement added since the last save
    ''' gets its row now, so that its text is kept; the tree save renumbers it with the others.
    ''' </summary>
    Private Function priRefreshDatiRequisito() As Boolean
        Dim Ret As Boolean = True
        ' Detached up front and attached again in the Finally block, so loading the text never
        ' counts as an edit and the handler is restored even after an error.
        RemoveHandler rtfEditorRequisito.RTFTextChanged, AddressOf rtfEditorRequisito_RTFTextChanged
        Try
            rowRequisito = Nothing
            If nSelectedNode Is Nothing Then
                Me.panRequisito.Visible = False
                Me.barTitolo.Visible = False
                Return Ret
            End If

            Dim dsNorma As cemfuDataSet = DirectCast(ConsumerDataSource, cemfuDataSet)
            rowRequisito = dsNorma.Requisito.FindByGUID(nSelectedNode.GUID)
            ' A row is created only for a requirement on an editable form; chapters and read-only
            ' views show whatever row already exists.
            If rowRequisito Is Nothing AndAlso Not nSelectedNode.IsCapitolo AndAlso Me.EnableControls Then
                Dim iNodoSX As Integer = 0
                Dim iNodoDX As Integer = 0
                ' Counters start from 0 here, so the interval written now is temporary.
                priSetDS(dsNorma, nSelectedNode, iNodoSX, iNodoDX)
                rowRequisito = dsNorma.Requisito.FindByGUID(nSelectedNode.GUID)
            End If

            Me.barTitolo.Visible = True
            Me.panRequisito.Visible = Not nSelectedNode.IsCapitolo
            If rowRequisito IsNot Nothing AndAlso Not nSelectedNode.IsCapitolo Then
                ' A requirement with no stored text shows an empty editor.
                Me.rtfEditorRequisito.Rtf = If(rowRequisito.IsDSNull, String.Empty, rowRequisito.DS)
            Else
                Me.rtfEditorRequisito.Rtf = String.Empty
            End If
            Ret = priRefreshDatiRequisitoNorme()
        Catch ex As Exception
            Ret = False
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            AddHandler rtfEditorRequisito.RTFTextChanged, AddressOf rtfEditorRequisito_RTFTextChanged
        End Try
        Return Ret
    End Function

    ''' <summary>
    ''' Fills the norm boxes from rowRequisito for the document type and sets which boxes are shown
    ''' and enabled; with no row every box is cleared and disabled.
    ''' </summary>
    Private Function priRefreshDatiRequisitoNorme() As Boolean
        Dim Ret As Boolean

        Try
            ' Detached while the boxes are filled, so loading a row does not write the same values
            ' back into it.
            RemoveHandler txtNormeA.TextChanged, AddressOf txtNorme_TextChanged
            RemoveHandler txtNormeRiferimento.TextChanged, AddressOf txtNorme_TextChanged
            RemoveHandler txtNormeCENELEC.TextChanged, AddressOf txtNorme_TextChanged
            RemoveHandler txtNormeC.TextChanged, AddressOf txtNorme_TextChanged

            If rowRequisito IsNot Nothing Then
                ' A checklist shows only the first box, bound to the NormeRiferimento column, the
                ' same column txtNorme_TextChanged writes for checklists.
                If Tipologia = "CKL" Then
                    txtNormeA.Text = If(rowRequisito.IsNormeRiferimentoNull, String.Empty, rowRequisito.NormeRiferimento)
                    txtNormeRiferimento.Text = String.Empty
                    txtNormeC.Text = String.Empty
                    txtNormeCENELEC.Text = String.Empty
                    txtNormeA.Enabled = True
                    txtNormeRiferimento.Enabled = False
                    txtNormeRiferimento.Visible = False

                    labNorme.Visible = False
                    txtNormeC.Enabled = False
                    txtNormeC.Visible = False
                    labNormeC.Visible = False
                    labCenelec.Visible = False
                    txtNormeCENELEC.Enabled = False
                    txtNormeCENELEC.Visible = False
                    labAltro.Visible = False

                Else
                    ' Null columns show as empty boxes.
                    txtNormeA.Text = If(rowRequisito.IsNormeANull, String.Empty, rowRequisito.NormeA)
                    txtNormeRiferimento.Text = If(rowRequisito.IsNormeRiferimentoNull, String.Empty, rowRequisito.NormeRiferimento)
                    txtNormeC.Text = If(rowRequisito.IsNormeCNull, String.Empty, rowRequisito.NormeC)
                    txtNormeCENELEC.Text = If(rowRequisito.IsNormeCENELECNull, String.Empty, rowRequisito.NormeCENELEC)

                    txtNormeA.Enabled = True
                    txtNormeRiferimento.Enabled = True
                    txtNormeRiferimento.Visible = True

                    labNorme.Visible = True
                    txtNormeC.Enabled = True
                    txtNormeC.Visible = True
                    labNormeC.Visible = True
                    labCenelec.Visible = True
                    txtNormeCENELEC.Enabled = True
                    txtNormeCENELEC.Visible = True
                    labAltro.Visible = True
                End If
            Else
                ' Without a row the boxes stay hidden or visible as they were, but they are
                ' emptied and disabled.
                txtNormeA.Enabled = False
                txtNormeA.Text = String.Empty
                txtNormeRiferimento.Enabled = False
                txtNormeRiferimento.Text = String.Empty
                txtNormeCENELEC.Enabled = False
                txtNormeCENELEC.Text = String.Empty
                txtNormeC.Enabled = False
                txtNormeC.Text = String.Empty
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Re-attached even after an error.
            AddHandler txtNormeA.TextChanged, AddressOf txtNorme_TextChanged
            AddHandler txtNormeRiferimento.TextChanged, AddressOf txtNorme_TextChanged
            AddHandler txtNormeCENELEC.TextChanged, AddressOf txtNorme_TextChanged
            AddHandler txtNormeC.TextChanged, AddressOf txtNorme_TextChanged
        End Try

        Return Ret
    End Function

    ''' <summary>
    ''' Must run before priGetDS and before a node is selected, because Tipologia decides which norm
    ''' fields a selection shows and IsSYS decides which tree buttons stay enabled.
    ''' </summary>
    Private Sub priLoadProperties()
        Try
            Dim rowView As cemfuDataSet.NormaRow = DirectCast(ConsumerDataSource, cemfuDataSet).Norma.FindByGUID(Parameters.ObjectGUID)

            If rowView IsNot Nothing Then
                ' A null SYS or Tipo leaves the current default in place: not SYS and an empty
                ' type.
                If Not rowView.IsSYSNull Then
                    Me.IsSYS = rowView.SYS
                End If

                If Not rowView.IsTipoNull Then
                    Me.Tipologia = rowView.Tipo
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from Requisito rows ordered by NodoSX, using a stack of open ancestors: a
    ''' node whose NodoDX lies beyond the top's NodoDX is outside it, so ancestors are popped until
    ''' one contains it or the stack is empty.
    ''' </summary>
    Private Sub priGetDS()

        Try
            Me.tvStruttura.SuspendLayout()
            Dim stNodi As New Stack(Of clNodoNorma)
            ' Sorting by NodoSX puts every parent before its descendants, which the stack walk
            ' needs.
            Dim eRows As cemfuDataSet.RequisitoRow() = DirectCast(DirectCast(ConsumerDataSource, cemfuDataSet).Requisito.Select(String.Empty, " NodoSX ASC "), cemfuDataSet.RequisitoRow()) ' Valori già ordinati.

            For Each rowRequisito As cemfuDataSet.RequisitoRow In eRows
                Dim nNode As New clNodoNorma()

                nNode.Name = rowRequisito.GUID.ToString()
                nNode.GUID = rowRequisito.GUID
                ' A row without a type is treated as a chapter.
                If Not rowRequisito.IsTipoNull Then
                    If rowRequisito.Tipo = "CAP" Then
                        nNode.IsCapitolo = True
                    Else
                        nNode.IsCapitolo = False
                        nNode.Scheda = If(Not rowRequisito.IsSchedaNull(), rowRequisito.Scheda, 0)
                        ' Requirements show icon 2 when they have text and 1 when they do not.
                        nNode.ImageIndex = If(rowRequisito.IsDSNull(), 1, 2)
                    End If
                Else
                    nNode.IsCapitolo = True
                End If
                nNode.SelectedImageIndex = nNode.ImageIndex


                ' Only a CI flagged as customised is loaded onto the node; otherwise the node
                ' keeps computing its index, as priSetDS expects when it saves again.
                If (Not rowRequisito.IsCINull) AndAlso Not rowRequisito.IsflCIPersonalizzatoNull AndAlso rowRequisito.flCIPersonalizzato Then
                    nNode.CI = rowRequisito.CI
                End If

                nNode.NodoDX = If(rowRequisito.IsNodoDXNull(), 0, rowRequisito.NodoDX)
                nNode.NodoSX = If(rowRequisito.IsNodoSXNull(), 0, rowRequisito.NodoSX)
                nNode.Title = If(rowRequisito.IsTitoloNull(), String.Empty, rowRequisito.Titolo)

                nNode.InnerIndex = rowRequisito.NumerazioneInterna
                nNode.InnerIndexCopy = rowRequisito.NumerazioneInternaCopia

                If Not rowRequisito.IsTipoNumerazioneNull Then
                    ' Numbering type is stored as the enum's number in text; null or non-numeric
                    ' text falls back to automatic numbering.
                    If IsNumeric(rowRequisito.TipoNumerazione) Then
                        nNode.TipoNumerazione = CType(CByte(rowRequisito.TipoNumerazione), enTipoNumerazione)
                    Else
                        nNode.TipoNumerazione = enTipoNumerazione.Automatica
                    End If
                Else
                    nNode.TipoNumerazione = enTipoNumerazione.Automatica
                End If

                ' A null separator defaults to ".".
                nNode.Separator = If(rowRequisito.IsSeparatoreNull, ".", rowRequisito.Separatore)

                Dim boStop As Boolean = False
                ' Example rows A(1,6), B(2,3), C(4,5), D(7,8): A is a root; B goes under A; for C,
                ' 5 > 3 pops B and C goes under A; for D, 8 > 5 pops C and 8 > 6 pops A, so D is a
                ' new root.
                Do
                    If stNodi.Count = 0 Then
                        ' Se il nodo è il primo aggiungilo al TreeView e inserisclo nella pila.
                        Me.tvStruttura.Nodes.Add(nNode)
                        stNodi.Push(nNode)
                        boStop = True
                    Else
                        Dim nLastNode As clNodoNorma = stNodi.Peek
                        ' The new node does not fit inside the top node, so the top is closed and
                        ' the next ancestor is tested.
                        If nNode.NodoDX > nLastNode.NodoDX Then
                            stNodi.Pop()
                        Else
                            ' Contained in the top node, so it becomes its child and the new top
                            ' of the stack.
                            nLastNode.Nodes.Add(nNode)
                            stNodi.Push(nNode)
                            nNode.InnerIndex = nNode.InnerIndex
                            boStop = True
                        End If
                    End If
                Loop While Not boStop
            Next
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.tvStruttura.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the whole tree back with counters shared across all root nodes, so intervals are
    ''' numbered continuously through the tree; it runs before each update.
    ''' </summary>
    Private Sub priSetDS()
        Dim dsNorma As cemfuDataSet = CType(ConsumerDataSource, cemfuDataSet)
        Dim iNodoSX As Integer = 0
        Dim iNodoDX As Integer = 0

        For Each Nodo As clNodoNorma In Me.tvStruttura.Nodes
            priSetDS(dsNorma, Nodo, iNodoSX, iNodoDX)
        Next
        ' Clears only the tree flag; base modifications still show through isModi.
        Me.IsTreeModi = False
    End Sub

    ''' <summary>
    ''' Writes one node and its branch back to Requisito as nested intervals: iNodoSX runs across the
    ''' whole tree (NodoSX on entry, NodoDX after the children) and iNodoDX keeps the last NodoDX
    ''' written. A node without a row gets a new requirement of this standard. A CI typed on the node
    ''' is stored as customised, otherwise the computed index is stored.
    ''' </summary>
    Private Sub priSetDS(ByRef dsNorma As cemfuDataSet, ByRef nNodo As clNodoNorma, ByRef iNodoSX As Integer, ByRef iNodoDX As Integer)
        ' A new row is added to the table only at the end, after its descendants have been
        ' written.
        Dim boAddNode As Boolean = False
        Dim tabReq As cemfuDataSet.RequisitoDataTable = dsNorma.Requisito
        Dim rowReq As cemfuDataSet.RequisitoRow = tabReq.FindByGUID(nNodo.GUID)

        If rowReq Is Nothing Then
            rowReq = tabReq.NewRequisitoRow
            rowReq.GUID = nNodo.GUID
            If Me.Parameters.ObjectGUID <> Guid.Empty Then rowReq.GUIDP_Norma = Me.Parameters.ObjectGUID
            boAddNode = True
        End If

        iNodoSX += 1
        ' Example: root A with children B and C, then root D, gives A 1–6, B 2–3, C 4–5 and D 7–8,
        ' the intervals priGetDS reads back.
        If rowReq.IsNodoSXNull OrElse rowReq.NodoSX <> iNodoSX Then rowReq.NodoSX = iNodoSX
        ' Only the kind is written back: a requirement row keeps whatever non-chapter type it has.
        If rowReq.IsTipoNull OrElse (rowReq.Tipo = "CAP") <> nNodo.IsCapitolo Then rowReq.Tipo = If(nNodo.IsCapitolo, "CAP", "REQ")

        Dim boCIPersonalizzato As Boolean = Not String.IsNullOrEmpty(nNodo.CI)
        ' A typed CI is trimmed and flagged as customised; an empty one stores the computed
        ' CompleteIndex with the flag off.
        Dim sCI As String = If(boCIPersonalizzato, nNodo.CI.Trim, nNodo.CompleteIndex)
        ' A CI longer than the column's MaxLength is cut to fit; for a limit of 10, "1.2.3.4.5.6"
        ' is stored as "1.2.3.4.5.".
        If tabReq.CIColumn.MaxLength > 0 AndAlso sCI.Length > tabReq.CIColumn.MaxLength Then sCI = sCI.Substring(0, tabReq.CIColumn.MaxLength)
        ' Each column is assigned only when it is null or different, so unchanged values are not
        ' written again.
        If rowReq.IsCINull OrElse rowReq.CI <> sCI Then rowReq.CI = sCI
        If rowReq.IsflCIPersonalizzatoNull OrElse rowReq.flCIPersonalizzato <> boCIPersonalizzato Then rowReq.flCIPersonalizzato = boCIPersonalizzato

        If rowReq.IsTitoloNull OrElse rowReq.Titolo <> nNodo.Title Then rowReq.Titolo = nNodo.Title
        If rowReq.IsNumerazioneInternaNull OrElse rowReq.NumerazioneInterna <> nNodo.InnerIndex Then rowReq.NumerazioneInterna = nNodo.InnerIndex
        If rowReq.IsNumerazioneInternaCopiaNull OrElse rowReq.NumerazioneInternaCopia <> nNodo.InnerIndexCopy Then rowReq.NumerazioneInternaCopia = nNodo.InnerIndexCopy
        ' The numbering type is saved as the enum's number in text, the form priGetDS parses.
        Dim sTipoNumerazione As String = CStr(CInt(nNodo.TipoNumerazione))
        If rowReq.IsTipoNumerazioneNull OrElse rowReq.TipoNumerazione <> sTipoNumerazione Then rowReq.TipoNumerazione = sTipoNumerazione
        If rowReq.IsSeparatoreNull OrElse rowReq.Separatore <> nNodo.Separator Then rowReq.Separatore = nNodo.Separator
        ' Scheda is saved only for requirements.
        If Not nNodo.IsCapitolo AndAlso (rowReq.IsSchedaNull OrElse rowReq.Scheda <> nNodo.Scheda) Then rowReq.Scheda = CShort(nNodo.Scheda)

        ' Children are written between the node's own two numbers, which puts their intervals
        ' inside it.
        For Each nFiglio As clNodoNorma In nNodo.Nodes
            priSetDS(dsNorma, nFiglio, iNodoSX, iNodoDX)
        Next

        iNodoSX += 1
        ' The closing number comes after all descendants, so NodoDX − NodoSX + 1 is twice the
        ' number of nodes in the branch.
        If rowReq.IsNodoDXNull OrElse rowReq.NodoDX <> iNodoSX Then rowReq.NodoDX = iNodoSX
        iNodoDX = iNodoSX
        ' The node keeps the interval it was saved with.
        nNodo.NodoSX = rowReq.NodoSX
        nNodo.NodoDX = rowReq.NodoDX

        If boAddNode Then tabReq.AddRequisitoRow(rowReq)
    End Sub

    ''' <summary>
    ''' Deletes the rows of a branch, children first; the tree nodes themselves are removed by the
    ''' caller.
    ''' </summary>
    Private Sub priDelNodeDS(nNodo As clNodoNorma)

        For Each NodoFiglio As clNodoNorma In nNodo.Nodes
            priDelNodeDS(NodoFiglio)
        Next

        Dim rowReq As cemfuDataSet.RequisitoRow = DirectCast(ConsumerDataSource, cemfuDataSet).Requisito.FindByGUID(nNodo.GUID)

        If rowReq IsNot Nothing Then
            ' Under ADO.NET, a row added since the last save is dropped at once, while a stored
            ' row is marked for deletion on the next update.
            rowReq.Delete()
        End If

    End Sub
#End Region

#Region "Events"

    <Obsolete("Use OpenDOC defined in WinManager")>
    Private Sub frmDocNorma_eAfterSync_Legacy(sender As Object, e As FactoryConsumerCancelEventArgs)
        ' Update 2016 - La Logica è stata spostata in OpenDoc facendo override del metodo
        ' sull'interfaccia WIN.
        ' Tale modifica va bene anche per i Framework successivi.

        Me.priLoadProperties()
        Me.priGetDS()
        Me.SelectedNode = CType(Me.tvStruttura.SelectedNode, clNodoNorma)
    End Sub

    ''' <summary>
    ''' Renumbers the tree into Requisito before the data is sent, so structural edits reach the
    ''' database.
    ''' </summary>
    Private Sub frmDocNorma_eBeforeUpdate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.eBeforeUpdate
        Me.priSetDS()
    End Sub

    Private Sub frmDocNorma_eSync(sender As Object, e As FactoryConsumerOperationEventArgs) Handles MyBase.eSync
        ' Loads Requisito together with the Norma record, which priGetDS reads.
        e.Command.ChildTables.Add("Requisito")
    End Sub

    Private Sub frmDocNorma_eUpdate(sender As Object, e As FactoryConsumerOperationEventArgs) Handles MyBase.eUpdate
        ' Sends the Requisito changes in the same update as the Norma record.
        e.Command.ChildTables.Add("Requisito")
    End Sub

    Private Sub frmDocNorma_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Imposta Immagini TreeView
        Me.tvStruttura.ImageList = Me.il16

        ' Properties first, then the tree, then activation selects any child node requested in the
        ' parameters.
        Me.priLoadProperties()
        Me.priGetDS()

        ' A selection made here is picked up by the SelectedNode assignment that follows.
        Me.ActivateWithParameters(Me.Parameters)

        ' Imposta le informazioni di Documento selezionato
        Me.SelectedNode = CType(Me.tvStruttura.SelectedNode, clNodoNorma)

        ' Aggiunge al Form il controllo di Editor
        Me.panEditor.Controls.Add(Me.rtfEditorRequisito)
        ' The editor fills the panel; the spell checker is attached and the context menu removed.
        Me.rtfEditorRequisito.Dock = DockStyle.Fill
        ' Attiva il Motore Spelling.
        rtfEditorRequisito.SetChecker(BaseApp.Current.MySpellChecker)
        ' Disattiva i menu contestuali.
        rtfEditorRequisito.SetMenu(Nothing)
    End Sub

    Private Sub frmDocNorma_Load_Legacy(sender As System.Object, e As System.EventArgs)
        ' Imposta Immagini TreeView
        Me.tvStruttura.ImageList = Me.il16

        Me.panEditor.Controls.Add(Me.rtfEditorRequisito)
        Me.rtfEditorRequisito.Dock = DockStyle.Fill
        ' Attiva il Motore Spelling.
        rtfEditorRequisito.SetChecker(BaseApp.Current.MySpellChecker)
        ' Disattiva i menu contestuali.
        rtfEditorRequisito.SetMenu(Nothing)
    End Sub

    Private Sub frmDocNorma_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes the tool window along with the document when it is open.
        If frmTool IsNot Nothing AndAlso frmTool.Visible Then frmTool.Close()
    End Sub

    ''' <summary>
    ''' Detaches the report handler attached in Init.
    ''' </summary>
    Private Sub frmDocNorma_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Gestione del controllo sulla Libreria del Report.
        If Me.ReportManager IsNot Nothing Then RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
    End Sub

    ' Intercetta l'evento di Stampa Report per passare al componente la Formula selezionata
    ' o il flag che stabilisce di utilizzare solo dati locale altrimenti.
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As PrepareDataForReportCancelEventArgs)
        ' Imposta le due variabili caratteristiche -> Localizzazione e Formule.
        Dim ds As DataSet = CType(BaseApp.Current, CEMApp).LocalReportDataSource
        ' Without the formula table the parameters are left unset.
        Dim dt As DataTable = If(ds.Tables.Contains("LocalReportFormula"), ds.Tables("LocalReportFormula"), Nothing)
        If dt IsNot Nothing Then
            ' The formula table is passed as the strings table, with the report locale formula as
            ' its locale column.
            Me.ReportManager.ReportParameter(enDefaultReportParameters.DBStringsTable.ToString) = dt
            Me.ReportManager.ReportParameter(enDefaultReportParameters.LocaleColumn.ToString) = "{@ReportLocale}"
        End If
    End Sub

    Private Sub mnuNewAva_Click(sender As Object, e As System.EventArgs) Handles mnuNewAva.Click

        ' Se non inizializzato, inizializza la Form
        If frmTool Is Nothing Then
            ' Created once and then reused; frmTool_FormClosing hides it instead of closing it
            ' when the user closes it.
            frmTool = New frmToolAggiungi()
        End If

        If Not frmTool.Visible Then
            ' Shown with this form as owner, or just focused when it is already open.
            frmTool.Show(Me)
        Else
            frmTool.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The menu commands add one node with automatic numbering; only the kind (chapter or
    ''' requirement) and the position differ.
    ''' </summary>
    Private Sub mnuNewCapitoloAfter_Click(sender As Object, e As System.EventArgs) Handles mnuNewCapitoloAfter.Click
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo, enTipoNumerazione.Automatica)
    End Sub

    Private Sub mnuNewCapitoloInto_Click(sender As System.Object, e As System.EventArgs) Handles mnuNewCapitoloInto.Click
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro, enTipoNumerazione.Automatica)
    End Sub

    Private Sub mnuNewCapitoloBefore_Click(sender As Object, e As System.EventArgs) Handles mnuNewCapitoloBefore.Click
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima, enTipoNumerazione.Automatica)
    End Sub

    Private Sub mnuNewRequisitoAfter_Click(sender As Object, e As System.EventArgs) Handles mnuNewRequisitoAfter.Click
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo, enTipoNumerazione.Automatica)
    End Sub

    Private Sub mnuNewRequisitoInto_Click(sender As System.Object, e As System.EventArgs) Handles mnuNewRequisitoInto.Click
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro, enTipoNumerazione.Automatica)
    End Sub

    Private Sub mnuNewRequisitoBefore_Click(sender As Object, e As System.EventArgs) Handles mnuNewRequisitoBefore.Click
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima, enTipoNumerazione.Automatica)
    End Sub

    ''' <summary>
    ''' Left moves the node out one level, in front of its parent.
    ''' </summary>
    Private Sub buTreeLeft_Click(sender As Object, e As System.EventArgs) Handles buTreeLeft.Click
        SpostaNodo(False, True)
    End Sub

    ''' <summary>
    ''' Up swaps the node with its previous sibling.
    ''' </summary>
    Private Sub buTreeUp_Click(sender As Object, e As System.EventArgs) Handles buTreeUp.Click
        SpostaNodo(False, False)
    End Sub

    ''' <summary>
    ''' Down swaps the node with its next sibling.
    ''' </summary>
    Private Sub buTreeDown_Click(sender As Object, e As System.EventArgs) Handles buTreeDown.Click
        SpostaNodo(True, False)
    End Sub

    ''' <summary>
    ''' Right moves the node into the first chapter that follows it at the same level.
    ''' </summary>
    Private Sub buTreeRight_Click(sender As Object, e As System.EventArgs) Handles buTreeRight.Click
        SpostaNodo(True, True)
    End Sub

    Private Sub buTreeTools_DropDownOpening(sender As Object, e As EventArgs) Handles buTreeTools.DropDownOpening
        If SelectedNode IsNot Nothing Then
            ' The two kind entries are checked as exact opposites of each other, reflecting the
            ' selected node.
            Me.mnuToolsRequisitoFlag.Enabled = True
            Me.mnuToolsCapitoloFlag.Enabled = True
            Me.mnuToolsCapitoloFlag.Checked = SelectedNode.IsCapitolo
            Me.mnuToolsRequisitoFlag.Checked = Not Me.mnuToolsCapitoloFlag.Checked
            Me.mnuToolsTipoNumerazione.Enabled = True
        Else
            Me.mnuToolsCapitoloFlag.Enabled = False
            Me.mnuToolsRequisitoFlag.Enabled = False
            Me.mnuToolsTipoNumerazione.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Turns the selected node into a chapter, and the refresh hides the requirement panel.
    ''' </summary>
    Private Sub mnuToolsCapitoloFlag_Click(sender As Object, e As System.EventArgs) Handles mnuToolsCapitoloFlag.Click
        If Me.SelectedNode IsNot Nothing Then
            Me.SelectedNode.IsCapitolo = True
            Me.SelectedNode.ImageIndex = 0
            Me.SelectedNode.SelectedImageIndex = 0
            Me.mnuToolsCapitoloFlag.Checked = Me.SelectedNode.IsCapitolo
            Me.mnuToolsRequisitoFlag.Checked = Not Me.mnuToolsCapitoloFlag.Checked
            Me.IsTreeModi = True
            Me.priRefreshDatiRequisito()
        End If
    End Sub

    ''' <summary>
    ''' Turns the selected node into a requirement; on an editable form the refresh also creates its
    ''' Requisito row.
    ''' </summary>
    Private Sub mnuToolsRequisitoFlag_Click(sender As Object, e As System.EventArgs) Handles mnuToolsRequisitoFlag.Click
        If Me.SelectedNode IsNot Nothing Then
            Me.SelectedNode.IsCapitolo = False
            Me.SelectedNode.ImageIndex = 1
            Me.SelectedNode.SelectedImageIndex = 1
            Me.mnuToolsCapitoloFlag.Checked = Me.SelectedNode.IsCapitolo
            Me.mnuToolsRequisitoFlag.Checked = Not Me.mnuToolsCapitoloFlag.Checked
            Me.IsTreeModi = True
            Me.priRefreshDatiRequisito()
        End If
    End Sub

    Private Sub mnuNumeri_Click(sender As Object, e As System.EventArgs) Handles mnuNumeri123.Click, mnuNumeriABCLower.Click, mnuNumeriABCUpper.Click, mnuNumeriRomaUpper.Click, mnuNumeriRomaLower.Click
        Dim Mnu As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

        If sender Is Mnu Then
            If Me.SelectedNode IsNot Nothing Then
                ' The menu Tags are set in the constructor to the numbering types.
                Me.SelectedNode.TipoNumerazione = CType(Mnu.Tag, enTipoNumerazione)
                ' The code box shows the new computed index without the change being stored as a
                ' typed CI.
                RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                Me.txtCodice.Text = Me.SelectedNode.CompleteIndex
                AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
                Me.IsTreeModi = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves the selection to the next sibling, or back to the first root node after the last
    ''' sibling.
    ''' </summary>
    Private Sub txt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCodice.KeyDown, txtTitolo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Me.SelectedNode IsNot Nothing Then
                tvStruttura.SelectedNode = If(SelectedNode.NextNode Is Nothing, tvStruttura.Nodes(0), SelectedNode.NextNode)

            End If
        End If
    End Sub

    Private Sub txt_TextChanged(sender As Object, e As System.EventArgs)
        If SelectedNode IsNot Nothing Then
            If sender Is txtCodice Then
                ' Text typed in the code box becomes a customised CI on save; clearing the box
                ' returns the node to its computed index.
                SelectedNode.CI = txtCodice.Text
            ElseIf sender Is txtTitolo Then
                SelectedNode.Title = txtTitolo.Text
            End If
            Me.IsTreeModi = True
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus through the norm boxes in order, skipping boxes that cannot take focus.
    ''' </summary>
    Private Sub txtNorme_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            Dim TB As TextBox = TryCast(sender, TextBox)
            If TB Is txtNormeA Then
                If Me.txtNormeRiferimento.CanFocus Then Me.txtNormeRiferimento.Focus()
            ElseIf TB Is txtNormeRiferimento Then
                If Me.txtNormeC.CanFocus Then Me.txtNormeC.Focus()
            ElseIf TB Is txtNormeC Then
                If Me.txtNormeCENELEC.CanFocus Then Me.txtNormeCENELEC.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes only while a row is bound and the form is editable; a box that is empty or only
    ''' spaces sets its column to null.
    ''' </summary>
    Private Sub txtNorme_TextChanged(sender As Object, e As System.EventArgs)
        If rowRequisito IsNot Nothing AndAlso Me.EnableControls Then
            Dim TB As TextBox = DirectCast(sender, TextBox)
            If Tipologia = "CKL" Then
                ' For checklists only the first box is stored, and it goes into the
                ' NormeRiferimento column.
                If sender Is txtNormeA Then
                    If String.IsNullOrEmpty(TB.Text.Trim) Then
                        rowRequisito.SetNormeRiferimentoNull()
                    Else
                        rowRequisito.NormeRiferimento = TB.Text
                    End If
                End If
            Else
                If String.IsNullOrEmpty(TB.Text.Trim) Then
                    If sender Is txtNormeA Then
                        rowRequisito.SetNormeANull()
                    ElseIf sender Is txtNormeRiferimento Then
                        rowRequisito.SetNormeRiferimentoNull()
                    ElseIf sender Is txtNormeC Then
                        rowRequisito.SetNormeCNull()
                    ElseIf sender Is txtNormeCENELEC Then
                        rowRequisito.SetNormeCENELECNull()
                    End If
                Else
                    If sender Is txtNormeA Then
                        rowRequisito.NormeA = TB.Text
                    ElseIf sender Is txtNormeRiferimento Then
                        rowRequisito.NormeRiferimento = TB.Text
                    ElseIf sender Is txtNormeC Then
                        rowRequisito.NormeC = TB.Text
                    ElseIf sender Is txtNormeCENELEC Then
                        rowRequisito.NormeCENELEC = TB.Text
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores the editor content in DS only when it differs from the stored value and updates the
    ''' node icon: 1 with no content, 2 with text, 3 with only a picture.
    ''' </summary>
    Private Sub rtfEditorRequisito_RTFTextChanged(sender As Object, e As EventArgs)
        Dim iImage As Integer = 1 'Senza contenuto

        If rowRequisito IsNot Nothing And Me.EnableControls Then
            Dim sRTFSaved As String = If(rowRequisito.IsDSNull(), String.Empty, rowRequisito.DS)

            ' Plain text is empty, but the RTF may still hold a picture, which is detected by the
            ' \pict control word.
            If String.IsNullOrEmpty(Me.rtfEditorRequisito.Text) Then
                ' E' solo immagine?
                If rtfEditorRequisito.Rtf.Contains("\pict") Then
                    ' NOn contiene testo ma immagine
                    If sRTFSaved <> Me.rtfEditorRequisito.Rtf Then rowRequisito.DS = Me.rtfEditorRequisito.Rtf
                    iImage = 3 'Immagine
                Else
                    ' An editor with neither text nor picture clears DS, but only when DS
                    ' currently holds something.
                    If Not String.IsNullOrEmpty(sRTFSaved) Then rowRequisito.SetDSNull()
                End If
            Else
                If sRTFSaved <> Me.rtfEditorRequisito.Rtf Then rowRequisito.DS = Me.rtfEditorRequisito.Rtf
                iImage = 2 'Testo
            End If

            If SelectedNode IsNot Nothing Then
                Me.SelectedNode.ImageIndex = iImage
                Me.SelectedNode.SelectedImageIndex = iImage
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every selection in the tree goes through the SelectedNode setter.
    ''' </summary>
    Private Sub tvStruttura_AfterSelect(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles tvStruttura.AfterSelect
        Me.SelectedNode = DirectCast(e.Node, clNodoNorma)
    End Sub

    ''' <summary>
    ''' Passes the tool window's quantity, kind, position and numbering straight to AggiungiNodo.
    ''' </summary>
    Private Sub frmTool_eOKClicked(sender As Object, e As frmToolAggiungi.eOKClickedEventArgs) Handles frmTool.eOKClicked
        AggiungiNodo(e.Qta, e.Capitolo, e.Posizione, e.TipoNumerazione)
    End Sub

    Private Sub frmTool_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles frmTool.FormClosing
        ' Only a user close is turned into a hide, so the same window can be shown again later.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            frmTool.Hide()
        End If
    End Sub

    Private Sub barTitolo_Resize(sender As Object, e As EventArgs) Handles barTitolo.Resize
        Dim newSize As Size = Nothing
        newSize.Height = txtTitolo.Height
        ' The title box takes the width left after the code label, code box and title label, less
        ' 20 pixels; for example a 600 px bar with 50 + 100 + 50 px gives 380 px.
        newSize.Width = barTitolo.Width - (labCodice.Width + txtCodice.Width + labTitolo.Width + 20)
        Me.txtTitolo.Size = newSize
    End Sub
#End Region

#Region "Implementazione ISupportsEdit"
    ' Undo.
    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
            ' Undo and redo are hidden and always unavailable; their methods do nothing.
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Undo() Implements ISupportsEdit.Undo

    End Sub

    ' Redo.
    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public Sub Redo() Implements ISupportsEdit.Redo

    End Sub

    ' Cut.
    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            ' Cut is available exactly when Delete is.
            Return Me.CanDelete
        End Get
    End Property

    ''' <summary>
    ''' Cut copies first and then deletes; the delete still asks for confirmation.
    ''' </summary>
    Public Sub Cut() Implements ISupportsEdit.Cut
        Me.Copy()
        Me.Delete()
    End Sub

    ' Copy.
    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            ' Copy works only while the tree has focus and a node is selected.
            Return Me.tvStruttura.Focused And Me.SelectedNode IsNot Nothing
        End Get
    End Property

    Public Sub Copy() Implements ISupportsEdit.Copy
        If Me.SelectedNode IsNot Nothing Then
            Dim aAutCorrente As clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim aAutRichiesta As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(11775) ' Norma.Requisito.Edit

            ' The current authorisation must be the one looked up from the library here; otherwise
            ' the message for the required authorisation is raised and shown instead.
            If aAutCorrente.ID <> aAutRichiesta.ID Then
                BaseApp.Current.EventMan.Generate(aAutRichiesta.ID, aAutRichiesta, clUtente.CurrentUser.ToString())
                BaseApp.Current.EventMan.Display()
            Else
                ' The clipboard holds a separate copy, so later edits to the original do not
                ' change it.
                Me.nNodoClipboard = Me.SelectedNode.DuplicateNode()
            End If
        End If
    End Sub

    ' Paste.
    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            ' Paste needs tree focus and a copied node, and is refused on SYS documents.
            Return Me.tvStruttura.Focused And Not Me.nNodoClipboard Is Nothing And Not Me.IsSYS
        End Get
    End Property

    Public Sub Paste() Implements ISupportsEdit.Paste
        If Me.nNodoClipboard IsNot Nothing Then
            Dim aAutCorrente As clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim aAutRichiesta As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(11775) ' Norma.Requisito.Edit

            If aAutCorrente.ID <> aAutRichiesta.ID Then
                BaseApp.Current.EventMan.Generate(aAutRichiesta.ID, aAutRichiesta, clUtente.CurrentUser.ToString())
                BaseApp.Current.EventMan.Display()
            Else
                ' The copy becomes the last child of the selected node, or a new root node when
                ' nothing is selected.
                If Me.SelectedNode IsNot Nothing Then
                    Me.SelectedNode.Nodes.Add(Me.nNodoClipboard)
                Else
                    Me.tvStruttura.Nodes.Add(Me.nNodoClipboard)
                End If

                ' The inserted node now belongs to the tree, so a fresh duplicate is kept for the
                ' next paste.
                Me.nNodoClipboard = nNodoClipboard.DuplicateNode
                Me.IsTreeModi = True
            End If
        End If
    End Sub

    ' SelectAll.
    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll

    End Sub

    ' Delete.
    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            ' Delete needs tree focus and a selection, and is refused on SYS documents.
            Return Me.tvStruttura.Focused And Me.SelectedNode IsNot Nothing And Not Me.IsSYS
        End Get
    End Property

    Public Sub Delete() Implements ISupportsEdit.Delete
        If Me.SelectedNode IsNot Nothing Then
            Dim aAutCorrente As clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim aAutRichiesta As clAutorizzazioneUtente = clUtente.LibreriaAutorizzazioni(11775) ' Norma.Requisito.Edit

            If aAutCorrente.ID <> aAutRichiesta.ID Then
                BaseApp.Current.EventMan.Generate(aAutRichiesta.ID, aAutRichiesta, clUtente.CurrentUser.ToString())
                BaseApp.Current.EventMan.Display()
            Else
                ' Starts at No, so nothing is deleted unless the confirmation message is raised
                ' and answered Yes.
                Dim Ret As enMsgBoxResult = enMsgBoxResult.No
                If BaseApp.Current.EventMan.Generate(11770, {Me.SelectedNode.Text}) Then ' Norma.Edit.Del.Check 
                    Ret = BaseApp.Current.EventMan.Display
                End If
                If Ret = enMsgBoxResult.Yes Then
                    ' Rows are deleted before the node is removed, while the branch can still be
                    ' walked.
                    Me.priDelNodeDS(Me.SelectedNode)
                    Me.SelectedNode.Remove()
                    ' Takes whatever node the tree selects after the removal, which may be none.
                    Me.SelectedNode = CType(If(Me.tvStruttura.SelectedNode Is Nothing, Nothing, Me.tvStruttura.SelectedNode), clNodoNorma)
                    Me.IsTreeModi = True
                End If
            End If
        End If
    End Sub

    ' Proprietà.
    Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        ' Shows only the node's text; CanShowProperties keeps the command unavailable.
        MessageBox.Show(Me, Me.SelectedNode.Text, "Proprietà")
    End Sub
#End Region

#Region "Constructor"
    Public Sub New()

        ' La chiamata è richiesta da Progettazione.
        InitializeComponent()
        ' Mono lays a tool strip text box out at its text box's preferred width, which is 0 while it is empty:
        ' the code and title boxes keep the widths of the window's layout
        For Each txt As ToolStripTextBox In New ToolStripTextBox() {Me.txtCodice, Me.txtTitolo}
            txt.TextBox.MinimumSize = New Drawing.Size(CType(New System.ComponentModel.ComponentResourceManager(GetType(frmDocNorma)).GetObject(txt.Name & ".Size"), Drawing.Size).Width, 0)
        Next

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Controls.SetChildIndex(Me.panMain, 0)
        ' Docking follows the reverse of this order, so barMenu and then barMain claim their edges
        ' before panMain fills the remaining space.
        Me.Controls.SetChildIndex(Me.barMain, 1)
        Me.Controls.SetChildIndex(Me.barMenu, 2)

        ' La seguente inizializzazione definisce la relazione tra la barra del titolo e la lunghezza
        ' del campo titolo. Questo dato serve per il riposizionamento dinamico del campo.
        Me.snPercentToolBar = CSng(txtTitolo.Width / barTitolo.Width)

        ' Imposta il controllo per poter inserire Immagini all'interno dell'Editor
        Me.rtfEditorRequisito.VisibleInsertPictures = True

        ' The numbering menu items carry their type in Tag, which mnuNumeri_Click reads back.
        Me.mnuNumeri123.Tag = enTipoNumerazione.Automatica
        Me.mnuNumeriABCLower.Tag = enTipoNumerazione.AlfabetoMinuscolo
        Me.mnuNumeriABCUpper.Tag = enTipoNumerazione.AlfabetoMaiuscolo
        Me.mnuNumeriRomaLower.Tag = enTipoNumerazione.RomanoMinuscolo
        Me.mnuNumeriRomaUpper.Tag = enTipoNumerazione.RomanoMaiuscolo

        'Carica Immagini nella Lista
        Narbware.ImagelistFixed.AddFromImage(My.Resources.Folder01s16, Me.il16)
        ' The images are added in icon order: 0 chapter, 1 empty requirement, 2 requirement with
        ' text, 3 requirement with only a picture.
        Narbware.ImagelistFixed.AddFromImage(My.Resources.Req01s16, Me.il16)
        Narbware.ImagelistFixed.AddFromImage(My.Resources.Req02s16, Me.il16)
        Narbware.ImagelistFixed.AddFromImage(My.Resources.Req03s16, Me.il16)
    End Sub
#End Region


End Class
