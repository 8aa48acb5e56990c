' Adds the sign-management behaviour to a document form: data source and report setup,
' permission-driven control locking, selection tracking and adding nodes to the structure tree.
' Init wires the dataset, report manager and file-sharing profile before handing over to the base
' form. Choosing a tree node sets SelectedNode, which looks up the matching norCartello row and
' raises SelectedCartelloChanged when that row differs. Adding nodes marks the tree as modified,
' and isModi reports this to the base form alongside its own flag. EnableControls and
' AbilitaControlli share one rule: system nodes keep their descriptive fields locked whatever
' permission is granted.
Imports System.Data.DataRowExtensions
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Macchine.Forms.frmToolAggiungi.eOKClickedEventArgs
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.UI
Imports Jallavik.Macchine.Reports

Partial Public Class frmDocCartello
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements Framework.UI.Menu.ISupportsEdit

    ''' <summary>
    ''' Declared WithEvents so that handlers in the class can bind to it with Handles clauses
    ''' whenever an instance is assigned.
    ''' </summary>
    Private WithEvents frmTool As frmToolAggiungi

    ''' <summary>
    ''' Checks the handler list before raising, so nothing is invoked when no one has subscribed.
    ''' </summary>
    Protected Friend Sub OnSelectedCartelloChanged()
        If Not (Me.Events.Item("SelectedCartelloChanged") Is Nothing) Then
            RaiseEvent SelectedCartelloChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Keeps subscribers in the form's shared Events list under a string key, not in a private
    ''' delegate field. The list is shared with the other custom event below.
    ''' </summary>
    Public Custom Event SelectedCartelloChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim hndCorrente As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedCartelloChanged"), EventHandler(Of EventArgs))
            If hndCorrente Is Nothing Then
                ' The first subscriber creates the entry. Later subscribers go through
                ' Delegate.Combine so they are invoked in the order they were added.
                Me.Events.AddHandler("SelectedCartelloChanged", value)
            Else
                Me.Events.Item("SelectedCartelloChanged") = CType([Delegate].Combine(hndCorrente, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim hndCorrente As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedCartelloChanged"), EventHandler(Of EventArgs))
            If hndCorrente Is Nothing Then
                Me.Events.RemoveHandler("SelectedCartelloChanged", value)
            Else
                ' Delegate.Remove returns Nothing once the last handler is removed, which leaves
                ' the key holding an empty entry.
                Me.Events.Item("SelectedCartelloChanged") = CType([Delegate].Remove(hndCorrente, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim hndCorrente As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedCartelloChanged"), EventHandler(Of EventArgs))
            If hndCorrente IsNot Nothing Then
                hndCorrente.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Works like OnSelectedCartelloChanged, but it is raised by the SelectedBLOB setter on every
    ''' assignment.
    ''' </summary>
    Protected Friend Sub OnSelectedBLOBChanged()
        If Not (Me.Events.Item("SelectedBLOBChanged") Is Nothing) Then
            RaiseEvent SelectedBLOBChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Handlers are stored under their own key in the same Events list, so the two events never mix
    ''' subscribers.
    ''' </summary>
    Public Custom Event SelectedBLOBChanged As EventHandler(Of EventArgs)
        AddHandler(ByVal value As EventHandler(Of EventArgs))
            Dim hndCorrente As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedBLOBChanged"), EventHandler(Of EventArgs))
            If hndCorrente Is Nothing Then
                Me.Events.AddHandler("SelectedBLOBChanged", value)
            Else
                Me.Events.Item("SelectedBLOBChanged") = CType([Delegate].Combine(hndCorrente, value), EventHandler(Of EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs))
            Dim hndCorrente As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedBLOBChanged"), EventHandler(Of EventArgs))
            If hndCorrente Is Nothing Then
                Me.Events.RemoveHandler("SelectedBLOBChanged", value)
            Else
                Me.Events.Item("SelectedBLOBChanged") = CType([Delegate].Remove(hndCorrente, value), EventHandler(Of EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            Dim hndCorrente As EventHandler(Of EventArgs) = CType(Me.Events.Item("SelectedBLOBChanged"), EventHandler(Of EventArgs))
            If hndCorrente IsNot Nothing Then
                hndCorrente.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

#Region "Menu File"

    ''' <summary>
    ''' The order matters: the dataset exists before the report manager is built, and MyBase.Init
    ''' runs last, after all of this form's setup is done.
    ''' </summary>
    Public Overrides Function Init() As Boolean
        ' Inizializza l'Oggetto I/O col Database
        Me.ConsumerDataSource = New cemfuDataSet

        ' Inizializza il ReportManager
        Me.ReportManager = New Reports.clReportMan(Me.DataMemberTable, If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant()))
        AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport

        ' Passes the two permission IDs for reports together with the current user's
        ' authorization.
        Me.ReportManager.InitAutorizzazioni(12934, 12935, Me.AutorizzazioneUtente)

        ' Inizializza il Profilo per gli upload (disponibile una volta sola)
        If clFileSharingConnectionManager.Cartelli.Enabled Then
            Me.FSProfile = clFileSharingConnectionManager.Cartelli
        ElseIf clFileSharingConnectionManager.Generico.Enabled Then
            Me.FSProfile = clFileSharingConnectionManager.Generico
        Else
            Me.FSProfile = Nothing
        End If

        Return MyBase.Init()
    End Function


    ''' <summary>
    ''' Acts only in sync mode, and only when the IDItemISA parameter holds a non-empty Guid. Errors
    ''' are logged and not rethrown, and the function returns False in every path.
    ''' </summary>
    Public Overrides Function ActivateWithParameters(ByVal args As Framework.UI.FormManager.Events.OpenDocFormEventArgs) As Boolean
        Dim objIDCartello As Object = Nothing
        Dim gCartelloISA As Guid
        Try
            If Me.isSync AndAlso args.Parameters.TryGetValue(Framework.UI.FormManager.Enums.enDefaultParameters.IDItemISA.ToString, objIDCartello) AndAlso _
                objIDCartello IsNot Nothing AndAlso TypeOf (objIDCartello) Is Guid Then
                gCartelloISA = CType(objIDCartello, Guid)
                If gCartelloISA <> Guid.Empty Then
                    Using New clWaitCursor
                        ' Nodes are keyed by the GUID string, and Find with True searches every
                        ' level. Each match is expanded and selected in turn, so the last match
                        ' ends up selected.
                        For Each oNode As TreeNode In tvStruttura.Nodes.Find(gCartelloISA.ToString, True)
                            If oNode IsNot Nothing Then
                                oNode.Expand()
                                oNode.EnsureVisible()
                                tvStruttura.SelectedNode = oNode
                            End If
                        Next
                    End Using
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return False
    End Function

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Fixed factory configuration name for the data layer; the data path below is the
            ' application's own directory.
            Return "cemfu.sqlclient"
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' Table name used both as this form's data member and as the report manager's source
            ' table in Init.
            Return "norCartello"
        End Get
    End Property

#End Region

#Region " Gestione UI "

    Protected Overrides Sub proUpdateTitle()
        ' The same localized caption goes to both the window text and the tab text.
        Dim sTextBase As String = BaseApp.GetString("Gestione segnaletica")

        Me.Text = sTextBase
        Me.TabText = sTextBase
    End Sub

    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Raises event 12950 through the event manager and returns its result.
    ''' </summary>
    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(12950)
    End Function

    ''' <summary>
    ''' Maps a failed save to one of three events. Nothing gives 12945. A DBConcurrencyException
    ''' gives 12947. Any other exception gives 12946. The exception is passed along in the last two
    ''' cases.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ByVal ex As System.Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(12945)
        ElseIf TypeOf (ex) Is DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(12947, ex)
        Else
            Return BaseApp.Current.EventMan.Generate(12946, ex)
        End If
    End Function

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As Framework.Users.clAutorizzazioneUtente
        Get
            ' The lookup result is cached in cAutMin. When authorization 12905 is missing from the
            ' library, the base requirement is used and cached instead.
            If cAutMin Is Nothing Then
                cAutMin = Framework.Users.clUtente.LibreriaAutorizzazioni(12905)
            End If
            If cAutMin Is Nothing Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return cAutMin
        End Get
    End Property

    Public Overrides Function GeneraMostraErrore() As Framework.Users.enAutorizzazioneElevata
        ' When the required authorization is 12905, the current user is asked for another user's
        ' authorization. Every other ID falls through to the base behaviour.
        Select Case AutorizzazioneMinimaRichiesta.ID
            Case 12905
                Return Framework.Users.clUtente.CurrentUser.GetAuthorizationFromAnotherUser(AutorizzazioneMinimaRichiesta.ID, AutorizzazioneMinimaRichiesta, Framework.Users.clUtente.CurrentUser.ToString)
        End Select
        Return MyBase.GeneraMostraErrore()
    End Function

    ''' <summary>
    ''' The form opens only when the database revision check for 30 passes.
    ''' </summary>
    Public Overrides Function ControllaCondizioni() As Boolean

        'Leggere il database revision:
        '20 rilasciato nella versione  4.23.26 del 08/01/2019
        '21 rilasciato nella versione  4.23.34 del 23/07/2019
        '22 rilasciato nella versione  4.24.00 del 31/07/2019
        '23 rilasciato nella versione  4.25.00 del 26/05/2021
        '24 rilasciato nella versione  4.25.00 del 26/05/2021
        '27 rilasciato nella versione  4.26.10 del 12/04/2022
        '28 rilasciato nella versione  4.26.10 del 12/04/2022
        '29 rilasciato nella versione  4.26.10 del 12/04/2022
        '30 rilasciato nella versione  4.26.11 del 22/06/2022

        Return BaseApp.Current.EventMan.DBRevisionCheck(30)

    End Function

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property EnableControls() As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Set(ByVal Value As Boolean)
            ' A system node (IsSYS) keeps format, picture and title/code fields locked even when
            ' Value is True. State, the structure bar and the notes editor follow Value alone.
            Dim boNodeIsSys As Boolean = False
            If Not Me.SelectedNode Is Nothing Then
                boNodeIsSys = Me.SelectedNode.IsSYS
            End If

            Me.boEnableControls = Value

            Me.comFormato.Enabled = Not boNodeIsSys And Value
            Me.comStato.Enabled = Value

            Me.buPictureChange.Enabled = Not boNodeIsSys And Value
            Me.buPictureDelete.Enabled = Not boNodeIsSys And Value
            ' These also overwrite the preview-menu state that the FSProfile setter derived from
            ' UploadMaxPreviewSize, so whichever runs last wins.
            Me.mnuPicturePreviewChange.Enabled = Not boNodeIsSys And Value
            Me.mnuPicturePreviewDefault.Enabled = Not boNodeIsSys And Value

            Me.txtTitolo.ReadOnly = boNodeIsSys Or Not Value
            Me.txtCodice.ReadOnly = boNodeIsSys Or Not Value

            Me.barStruttura.Enabled = Value

            Me.rtfEditorNote.ReadOnlyText = Not Value
        End Set
    End Property

    ''' <summary>
    ''' Permission 12954 first enables everything through EnableControls and then locks format,
    ''' state, title, code and the structure bar again. The picture buttons and the notes editor
    ''' stay editable on non-system nodes.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        Select Case Me.AutorizzazioneUtente.ID
            Case 12954
                Me.EnableControls = True
                Me.comFormato.Enabled = False
                Me.comStato.Enabled = False

                Me.txtTitolo.ReadOnly = True
                Me.txtCodice.ReadOnly = True

                Me.barStruttura.Enabled = False
            Case Else
                MyBase.AbilitaControlli()
        End Select
    End Sub

#End Region

#Region " Gestione stato optional "

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property isNew() As Boolean
        Get
            ' The getter ignores the base value: the form counts as new only while Parameters is
            ' Nothing. The setter still stores the value in the base.
            Dim boIsNew As Boolean = True
            If Parameters IsNot Nothing Then boIsNew = False
            Return boIsNew
        End Get
        Set(ByVal Value As Boolean)
            MyBase.isNew = Value
        End Set
    End Property

    <ComponentModel.Browsable(False), ComponentModel.Localizable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property isModi() As Boolean
        Get
            ' Unsaved changes are reported when either the base data flag or the tree-structure
            ' flag is set.
            Return MyBase.isModi Or Me.IsTreeModi
        End Get
        Protected Set(ByVal Value As Boolean)
            MyBase.isModi = Value
        End Set
    End Property
    Public Property IsTreeModi() As Boolean
        Get
            Return Me.boIsTreeModi
        End Get
        Private Set(ByVal Value As Boolean)
            ' IsModiChangedDelegate is notified only on a real change, so repeated sets with the
            ' same value stay silent.
            If Value <> Me.boIsTreeModi Then
                Me.boIsTreeModi = Value
                If Me.IsModiChangedDelegate IsNot Nothing Then
                    Me.IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    Public Property SelectedNode() As clNodoCartello
        Get
            Return Me.nSelectedNode
        End Get
        Protected Set(ByVal Value As clNodoCartello)
            Me.nSelectedNode = Value
            ' The node's row (found by GUID) is the selected sign: a node with no row yet selects none
            Me.SelectedCartello = If(Value Is Nothing, Nothing, DirectCast(Me.ConsumerDataSource, cemfuDataSet).norCartello.FindByGUID(Value.GUID))
        End Set
    End Property

    ''' <summary>
    ''' The setter raises SelectedCartelloChanged only when a different row object is assigned.
    ''' Re-selecting the same row fires nothing.
    ''' </summary>
    Public Property SelectedCartello() As cemfuDataSet.norCartelloRow
        Get
            Return Me.rowSelectedCartello
        End Get
        Protected Set(ByVal Value As cemfuDataSet.norCartelloRow)
            If Value IsNot Me.rowSelectedCartello Then
                Me.rowSelectedCartello = Value
                Me.OnSelectedCartelloChanged()
            End If
        End Set
    End Property

    Public Property SelectedBLOB() As cemfuDataSet.fraBLOBRow
        Get
            Return Me.rowSelectedBLOB
        End Get
        Protected Set(ByVal Value As cemfuDataSet.fraBLOBRow)
            ' Unlike SelectedCartello, this raises SelectedBLOBChanged on every assignment, even
            ' when the row is the same.
            Me.rowSelectedBLOB = Value
            Me.OnSelectedBLOBChanged()
        End Set
    End Property

    Public Property FSProfile() As clFileSharingProfile
        Get
            Return Me.cFSProfile
        End Get
        Set(ByVal Val As clFileSharingProfile)
            ' A profile is accepted only if it is enabled. It then shows the panel with its server
            ' and description. The preview menu items are enabled only when UploadMaxPreviewSize
            ' is non-zero.
            If Val IsNot Nothing AndAlso Val.Enabled Then
                Me.cFSProfile = Val

                Me.panFSInfo.Visible = True
                Me.panFSInfo.Text = Me.cFSProfile.Server
                Me.panFSInfo.ToolTipText = Me.cFSProfile.ToString

                Me.mnuPicturePreviewDefault.Enabled = (Me.cFSProfile.UploadMaxPreviewSize <> 0)
                Me.mnuPicturePreviewChange.Enabled = (Me.cFSProfile.UploadMaxPreviewSize <> 0)
            Else
                ' A Nothing or disabled profile clears the field and hides the panel. The preview
                ' menu items are left as they were.
                Me.cFSProfile = Nothing

                Me.panFSInfo.Visible = False
            End If
        End Set
    End Property

    Public ReadOnly Property BlobManager() As Framework.Core.clBLOBMan
        Get
            ' Created lazily on first access and reused afterwards.
            If Me.cBlobManager Is Nothing Then
                Me.cBlobManager = New Framework.Core.clBLOBMan
            End If

            Return Me.cBlobManager
        End Get
    End Property

#End Region

#Region " Aggiunta Nodi "

    ''' <summary>
    ''' Adds iQta nodes at iPos relative to the selected tree node, then creates their rows and
    ''' selects the last one. Returns True only if at least one node was added. The tree is marked
    ''' modified even when iQta is 0.
    ''' </summary>
    Public Overloads Function AggiungiNodo(ByVal iQta As Integer, ByVal boCapitolo As Boolean, ByVal iPos As enPosizione, ByVal iTipoNumerazione As enTipoNumerazione) As Boolean
        Dim fParent As clNodoCartello = Nothing, fPrevSibling As clNodoCartello = Nothing
        Dim iPrevInnerIndex As Integer = 0, iPrevInnerIndexCopy As Integer = 0
        Dim nNewNodo As clNodoCartello
        Dim boRet As Boolean

        ' Without a selected node there is nothing to position against, so every position falls
        ' back to appending at the root.
        If iPos <> enPosizione.InFondo AndAlso tvStruttura.SelectedNode Is Nothing Then
            iPos = enPosizione.InFondo
        End If

        Select Case iPos
            Case enPosizione.Dentro
                fParent = TryCast(tvStruttura.SelectedNode, clNodoCartello)
                ' When inserting inside a parent, its current last child supplies the starting
                ' indices, so the new children carry on from it.
                If Not fParent Is Nothing AndAlso fParent.GetNodeCount(False) > 0 Then
                    fPrevSibling = TryCast(fParent.Nodes(fParent.Nodes.Count - 1), clNodoCartello)
                End If
            Case enPosizione.Dopo
                fPrevSibling = TryCast(tvStruttura.SelectedNode, clNodoCartello)
                If Not fPrevSibling Is Nothing AndAlso Not fPrevSibling.Parent Is Nothing Then
                    fParent = fPrevSibling.Parent
                    ' When the selected node is its parent's last child, "after" becomes an append
                    ' into that parent. InnerIndex then keeps counting instead of copying the
                    ' sibling's index.
                    If fParent.LastNode Is fPrevSibling Then
                        iPos = enPosizione.Dentro
                    End If
                End If
            Case enPosizione.Prima
                fPrevSibling = TryCast(tvStruttura.SelectedNode, clNodoCartello)
                If Not fPrevSibling Is Nothing Then
                    If Not fPrevSibling.PrevNode Is Nothing Then
                        fPrevSibling = CType(fPrevSibling.PrevNode, clNodoCartello)
                        iPos = enPosizione.Dopo
                    Else
                        iPos = enPosizione.Dopo
                    End If
                    If Not fPrevSibling.Parent Is Nothing Then
                        fParent = fPrevSibling.Parent
                    End If
                End If
            Case Else
                ' At the root, the last top-level node supplies the indices. In an empty tree they
                ' stay 0, so new nodes get InnerIndex 1, 2, 3.
                If tvStruttura.GetNodeCount(False) > 0 Then
                    fPrevSibling = TryCast(tvStruttura.Nodes(tvStruttura.Nodes.Count - 1), clNodoCartello)
                End If
        End Select

        If Not fPrevSibling Is Nothing Then
            iPrevInnerIndex = fPrevSibling.InnerIndex
            iPrevInnerIndexCopy = fPrevSibling.InnerIndexCopy
            ' A sibling with InnerIndexCopy 0 counts as copy 1. For example, a sibling with
            ' InnerIndex 4 and copy 0, followed by two nodes added "after" it, gives both new
            ' nodes InnerIndex 4 with copies 2 and 3.
            If iPrevInnerIndexCopy = 0 Then iPrevInnerIndexCopy = 1
        End If

        For fI As Integer = 1 To iQta
            nNewNodo = New clNodoCartello
            ' Chapter nodes get group "CAP" and all others "CA9". The icon is taken from the
            ' node's suggested index for that group.
            nNewNodo.GroupName = If(boCapitolo, "CAP", "CA9")
            nNewNodo.TipoNumerazione = iTipoNumerazione
            nNewNodo.GUID = Guid.NewGuid
            nNewNodo.ImageIndex = nNewNodo.SuggestedIconIndex
            nNewNodo.SelectedImageIndex = nNewNodo.ImageIndex

            Dim sGruppoTematicoDef As String = Me.sRaccoltaDefault
            Dim objRacSel As Object
            Dim rowRacSel As DataRow
            If comRaccolta.SelectedItem IsNot Nothing Then
                objRacSel = comRaccolta.SelectedItem
                If objRacSel IsNot Nothing AndAlso TypeOf (objRacSel) Is DataRowView Then
                    rowRacSel = CType(objRacSel, DataRowView).Row
                    ' The thematic group comes from the selected collection row's CI column,
                    ' trimmed. It falls back to sRaccoltaDefault when nothing is selected, the
                    ' item is not a DataRowView, or CI is null.
                    sGruppoTematicoDef = If(rowRacSel.IsNull("CI"), Me.sRaccoltaDefault, rowRacSel("CI").ToString.Trim)
                End If
            End If
            nNewNodo.GruppoTematico = sGruppoTematicoDef

            Select Case iPos
                Case enPosizione.Dentro
                    fParent.Nodes.Add(nNewNodo)
                    nNewNodo.InnerIndex = fI + iPrevInnerIndex
                Case enPosizione.Dopo
                    If fParent Is Nothing Then
                        ' The sibling's Index does not change as nodes are inserted after it, so
                        ' adding fI keeps the new nodes in order. A sibling at index 3 gets new
                        ' nodes at 4, 5 and so on.
                        tvStruttura.Nodes.Insert(fPrevSibling.Index + fI, nNewNodo)
                    Else
                        fParent.Nodes.Insert(fPrevSibling.Index + fI, nNewNodo)
                    End If
                    nNewNodo.InnerIndex = iPrevInnerIndex
                    nNewNodo.InnerIndexCopy = fI + iPrevInnerIndexCopy
                Case enPosizione.Prima
                    If fParent Is Nothing Then
                        tvStruttura.Nodes.Insert(fPrevSibling.Index, nNewNodo)
                    Else
                        fParent.Nodes.Insert(fPrevSibling.Index, nNewNodo)
                    End If
                    nNewNodo.InnerIndex = iPrevInnerIndex
                    nNewNodo.InnerIndexCopy = fI + iPrevInnerIndexCopy
                Case Else
                    tvStruttura.Nodes.Add(nNewNodo)
                    nNewNodo.InnerIndex = fI + iPrevInnerIndex
            End Select
            boRet = True
        Next

        ' The new nodes get their rows and the last one is selected, so the code and title typed next are its own
        Me.priSetDS()
        ' The guard is needed because nNewNodo is set only inside the loop.
        If iQta > 0 Then tvStruttura.SelectedNode = nNewNodo

        Me.IsTreeModi = True

        Return boRet
    End Function

    Public Function AggiungiRaccolta() As String
        ' Both overloads forward with True as the extra argument, so each call ends in the full
        ' AggiungiRaccolta overload.
        Return AggiungiRaccolta(True)
    End Function

    Public Function AggiungiRaccolta(ByVal sNuovaRaccolta As String) As String
        Return AggiungiRaccolta(sNuovaRaccolta, True)
    End Function

#End Region

End Class
