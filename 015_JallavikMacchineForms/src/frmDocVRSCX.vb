' Form for editing the cards (schede) of a technical-file document. Each card owns one AR row that
' shares the card's GUID, and each AR owns ordered fields that are shown as grid columns. The sync
' events load FascicoloTecnico, docFTVR and the card, AR and field tables into the cemfuDataSet
' created in Init, and every helper casts that dataset from ConsumerDataSource, so Init must run
' before any sync or command. The selection properties chain: setting SelectedCard picks that
' card's AR, and setting SelectedAR rebuilds grdAR through priViewAR in the split container's
' detail panel. Menu and ISupportsEdit commands change only dataset rows and then reload
' tvStruttura, and eUpdate lists the same tables for saving.
#Region " IMPORT "
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.App
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Events
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Forms.UI.Grids
Imports Jallavik.Macchine.Forms.UI.Trees
#End Region

<CALVIVANWindowAttribute("docFTVR.SCX.doc", False)> Partial Public Class frmDocVRSCX
    Inherits frmDoc
    Implements ISupportsEdit

    ''' <summary>
    ''' Wraps ConsumerDataSource from Init onward; the sync handlers use it to build and fill the
    ''' DOCFTVR_VIEW join table.
    ''' </summary>
    Private cDsHelper As clDataSetHelper
    ''' <summary>
    ''' Name of the join table that eBeforeSync creates and eAfterSync fills from the docFTVR rows.
    ''' </summary>
    Private Const DOCFTVR_VIEW As String = "docFTVRFascicoloTecnicoView"
    ''' <summary>
    ''' Column list for the join view: docFTVR's own columns such as GUID and Firma, plus columns
    ''' read through the FK_docFTVR_FascicoloTecnico relation and renamed to plain names (Titolo,
    ''' Stato, CI and so on).
    ''' </summary>
    Private Const DOCFTVR_VIEW_FIELDS As String = "GUID, FK_docFTVR_FascicoloTecnico.Titolo Titolo, FK_docFTVR_FascicoloTecnico.Stato Stato, FK_docFTVR_FascicoloTecnico.Tipo Tipo, FK_docFTVR_FascicoloTecnico.Revisione Revisione, GUID_Norma, Firma, Mansione, FK_docFTVR_FascicoloTecnico.CI CI, FK_docFTVR_FascicoloTecnico.DS DS, FK_docFTVR_FascicoloTecnico.Localizzazione Localizzazione"
    ''' <summary>
    ''' Its DetailPanel holds grdAR while an AR with fields is shown and holds nothing otherwise;
    ''' priViewAR switches between the two.
    ''' </summary>
    Private cSplitExtender As Jallavik.Framework.UI.SplitContainerExtender.clSplitContainerExtender
    ''' <summary>
    ''' Structure tree; its SelectedNode supplies the GUIDs that the delete, add-field and
    ''' properties commands act on.
    ''' </summary>
    Private tvStruttura As ucBaseDocFTVRTreeView
    Private tipProvider As Jallavik.Macchine.Core.UI.clToolTipProvider
    Private tipAR As Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlToolTip
    ''' <summary>
    ''' Field grid whose Schema is rebuilt column by column each time priViewAR runs.
    ''' </summary>
    Private grdAR As grdCampiRtfDataGridView


    '------------------------
    ' Handle IISupportEdit
    '------------------------
#Region " ISupportsEdit "

    ''' <summary>
    ''' Dispatches tree and menu commands by name. It acts only if no earlier handler has marked the
    ''' event managed. It claims the event up front and releases it in Case Else. A result of
    ''' Nothing means nothing changed, and this covers an unknown name, a failed or refused
    ''' creation, and the plain mnuAddSchedaSC1/SC2 entries. In that case it only refreshes event
    ''' display; otherwise it reloads the whole tree.
    ''' </summary>
    Private Sub frmDocVRSCX_ExecuteUICommand(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
        ' controllo che non sia stato gestito
        If e.Managed = False Then
            ' Stays Nothing unless a helper created or moved a row; this decides between
            ' refreshing the display and reloading the tree.
            Dim dRow As DataRow = Nothing

            ' segnalo che ho gestito l'evento
            e.Managed = True
            ' For example, mnuAddScheda255SC2 calls priNewScheda(255, "SC2"), while
            ' mnuAddScheda001SC1 calls priNewScheda(1, "SC1").
            Select Case e.Name  ' stato di abilitazione delle voci di menu 
                Case "mnuAddScheda001SC1"
                    dRow = priNewScheda(1, "SC1")
                Case "mnuAddScheda255SC1"
                    dRow = priNewScheda(255, "SC1")
                Case "mnuAddSchedaSC1"
                    ' nuova scheda di tipo SC1
                    dRow = Nothing
                Case "mnuAddScheda001SC2"
                    dRow = priNewScheda(1, "SC2")
                Case "mnuAddScheda255SC2"
                    dRow = priNewScheda(255, "SC2")
                Case "mnuAddSchedaSC2"
                    ' nuova scheda di tipo SC2
                    dRow = Nothing

                    '------------------
                    ' Campi
                    '------------------
                Case "mnuAddCampo"
                    ' nuovo campo
                    dRow = priNewCampo()
                ' Both move commands return the selected field row even when no neighbour exists
                ' to swap with, so the tree is still reloaded.
                Case "buTreeMoveDown"
                    ' incrementa ordine 
                    dRow = priMoveCampo(True)
                Case "buTreeMoveUp"
                    ' decrementa ordine 
                    dRow = priMoveCampo(False)

            ' Unknown names are handed back so other handlers can still process them; dRow is
            ' Nothing here, so Display still runs.
            Case Else      ' marco come non gestita
                e.Managed = False
            End Select

            ' controllo se alla fine del processing abbia gestito l'evento 
            If dRow Is Nothing Then
                ' ripristino tutto cio che richiede aggiornamento
                BaseApp.Current.EventMan.Display()
                ' termino
                Exit Sub
            End If

            ' ricarico l'albero 
            Me.tvStruttura.ReloadTree()
        End If
    End Sub

    ''' <summary>
    ''' Copy is never offered; Copy therefore never reaches its throw.
    ''' </summary>
    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            ' Because CanCopy returns False, this is always False, and Cut returns without doing
            ' anything.
            Return Me.CanDelete AndAlso Me.CanCopy
        End Get
    End Property

    ''' <summary>
    ''' Deletion needs enabled controls, a tree selection, and either a selected card or a selected
    ''' field row.
    ''' </summary>
    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            If Not Me.EnableControls Then
                Return False
            End If
            ' abilito solo se il documento nè APPROVATO, nè PUBBLICATO
            ' se non c'è nulla selezionato non posso eliminare nulla
            If Me.tvStruttura.SelectedNode Is Nothing Then Return False

            ' A field row counts even without a card, so Delete must decide what to remove from
            ' the selected node's type rather than from these properties.
            Return Me.SelectedCard IsNot Nothing OrElse Me.SelectedARField IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SelectedARField must be set as well as a tree node; ShowProperties then casts the node to a
    ''' field node.
    ''' </summary>
    Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            Return Me.SelectedARField IsNot Nothing AndAlso Me.tvStruttura.SelectedNode IsNot Nothing
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Guarded by CanCopy, which returns False, so the call returns without action.
    ''' </summary>
    Public Sub Copy() Implements ISupportsEdit.Copy
        If Me.CanCopy Then
            Throw New NotImplementedException
        End If
    End Sub

    Public Sub Cut() Implements ISupportsEdit.Cut
        If Me.CanCut Then
            Throw New NotImplementedException
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected field or card from the dataset based on the tree node type. A node of
    ''' any other type leaves bExecuted False, so nothing is deleted and only the display is
    ''' refreshed.
    ''' </summary>
    Public Sub Delete() Implements ISupportsEdit.Delete
        If Not Me.CanDelete Then Exit Sub

        ' Set only when a helper actually found and deleted its row.
        Dim bExecuted As Boolean = False

        ' effettuo il controllo
        If TypeOf (Me.tvStruttura.SelectedNode) Is NodeDocFTVRSchedaARCampo Then
            ' Field nodes are checked first; a field node is removed on its own, without touching
            ' its card.
            bExecuted = Me.priDeleteCampo(Me.tvStruttura.SelectedNode.GUID)
        ElseIf TypeOf (Me.tvStruttura.SelectedNode) Is NodeDocFTVRScheda Then
            ' Deleting a card also removes its AR rows and their fields (see priDeleteScheda).
            bExecuted = Me.priDeleteScheda(Me.tvStruttura.SelectedNode.GUID)
        End If
        ' controllo se ha eliminato
        If bExecuted = False Then
            ' ripristino tutto cio che richiede aggiornamento
            BaseApp.Current.EventMan.Display()
            ' No reload after a failed delete, so the tree keeps its current nodes.
            Exit Sub
        End If

        ' ricarico l'albero
        Me.tvStruttura.ReloadTree(Me.tvStruttura.SelectedNode)
    End Sub

    Public Sub Paste() Implements ISupportsEdit.Paste
        If Me.CanPaste Then
            Throw New NotImplementedException
        End If
    End Sub

    Public Sub Redo() Implements ISupportsEdit.Redo
        If Me.CanRedo Then
            Throw New NotImplementedException
        End If
    End Sub

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
        If Me.CanSelectAll Then
            Throw New NotImplementedException
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected field's own form through FormManager and reloads that field's parent
    ''' branch only when the form closes with OK.
    ''' </summary>
    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        If Me.CanShowProperties = False Then Exit Sub

        ' cast del nodo
        Dim Node As NodeDocFTVRSchedaARCampo = CType(Me.tvStruttura.SelectedNode, NodeDocFTVRSchedaARCampo)
        ' The GUID and Parent are read through BaseNode, which the field node is cast to.
        Dim gNode As Guid = CType(Node, BaseNode).GUID
        ' The node's GroupName selects which form FormManager opens for this GUID.
        Dim args As New OpenProFormConsumerEventArgs(Node.GroupName, gNode)
        ' setto il consumer per fare in modo che venga ritornato in caso di nuova istanza
        args.ParentConsumer = Me
        ' ritorna OK (true) anche se l'oggetto è già aperto
        If Jallavik.Framework.UI.FormManager.FormManager.Current.Open(args) Then
            ' Open also returns True when the form was already open; only an OK result triggers
            ' the reload.
            If args.FormResult = System.Windows.Forms.DialogResult.OK Then
                ' ricarico l'albero
                Me.tvStruttura.ReloadTree(CType(Node, BaseNode).Parent)
            End If
        End If
    End Sub

    Public Sub Undo() Implements ISupportsEdit.Undo
        If Me.CanUndo Then
            Throw New NotImplementedException
        End If
    End Sub

#End Region


    '------------------------
    ' Handle IWinAppInfo
    '------------------------
    ''' <summary>
    ''' Inizializzazione della form. Può essere ridefinito.
    ''' </summary>
    ''' <returns>False se deve prevalere la business logic </returns>
    ''' <remarks></remarks>
    Public Overrides Function Init() As Boolean
        ' imposto il dataset contenitore
        Me.ConsumerDataSource = New cemfuDataSet
        ' The helper is built on the dataset just assigned, so this order matters: creating it
        ' before the assignment would wrap the previous data source.
        Me.cDsHelper = New clDataSetHelper(Me.ConsumerDataSource)

        ' The base Init runs last so it sees the dataset already in place.
        Return MyBase.Init
    End Function

    '---------------------------------------------------------------------------
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            ' Factory configuration name used by the base form's data layer.
            Return "cemfu.sqlclient"
        End Get
    End Property

    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            ' The data factory looks for its files in the application's install directory.
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    '---------------------------------------------------------------------------
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            ' docFTVR is the table the base form binds to as its main data member.
            Return "docFTVR"
        End Get
    End Property

    ''' <summary>
    ''' Permette di impostare il titolo della form
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub proUpdateTitle()
        ' Default title for a form opened without an object. With a non-empty ObjectGUID and CI
        ' "ABC", the title becomes "ABC (Schema)" and the tooltip is set too; with Guid.Empty only
        ' "Schema" is shown and the tooltip is left unchanged.
        Dim sTitle As String = "Schema"

        If Me.Parameters.ObjectGUID <> Guid.Empty Then
            sTitle = String.Format("{0} ({1})", Me.CI, sTitle)
            Me.ToolTipText = sTitle
        End If

        Me.Text = sTitle
        Me.TabText = sTitle
    End Sub

    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        ' This form never asks the base form to reveal its object in a tree.
        Return False
    End Function

    '---------------------------------------------------------------------------
    Protected Overrides Function proERRUnsaved() As Boolean
        ' Raises application event 12350 with the CI, for the unsaved-changes case; the base form
        ' uses the Boolean result.
        Return BaseApp.Current.EventMan.Generate(12350, Me.CI)
    End Function

    ''' <summary>
    ''' Picks the event to raise from the exception: Nothing gives 12345, a DBConcurrencyException
    ''' gives 12347, and any other exception gives 12346. The CI is included each time.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(12345, Me.CI)
        End If

        If TypeOf (ex) Is System.Data.DBConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(12347, ex, Me.CI)
        Else
            Return BaseApp.Current.EventMan.Generate(12346, ex, Me.CI)
        End If
    End Function

    '---------------------------------------------------------------------------
    Private cAutMin As clAutorizzazioneUtente = Nothing
    ''' <summary>
    ''' Looked up lazily from the authorisation library and cached in cAutMin; the constructor
    ''' clears the cache.
    ''' </summary>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            If cAutMin Is Nothing Then
                cAutMin = clUtente.LibreriaAutorizzazioni(14905)
            End If
            Return cAutMin
        End Get
    End Property

    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow
    ''' <summary>
    ''' The FascicoloTecnico row whose GUID equals ObjectGUID, set after sync. Its setter also
    ''' derives Tipo and CI.
    ''' </summary>
    Public Property SelectedDocument() As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(ByVal value As cemfuDataSet.FascicoloTecnicoRow)
            Me.rowSelectedDocument = value
            If value IsNot Nothing Then
                ' A null Tipo counts as "SC2", and the value is upper-cased, so "sc1" becomes
                ' "SC1".
                Me.Tipo = If(value.IsTipoNull, "SC2", value.Tipo.ToUpperInvariant)
                ' aggiorno il CI (dubbio sull'autorizzazione minima richiesta)
                If Me.Tipo.StartsWith("SC") Then
                    ' Tipo values starting with SC take the CI from Titolo; any other Tipo uses
                    ' the CI column. Null becomes an empty string in both cases.
                    Me.CI = If(value.IsTitoloNull, String.Empty, value.Titolo)
                Else
                    Me.CI = If(value.IsCINull, String.Empty, value.CI)
                End If
            Else
                ' Clearing the document also clears Tipo and CI, so proUpdateTitle then shows "
                ' (Schema)" with an empty CI if an ObjectGUID is set.
                Me.Tipo = String.Empty
                Me.CI = String.Empty
            End If
        End Set
    End Property

    Private rowSelectedCard As cemfuDataSet.docFTVRSchedaRow
    ''' <summary>
    ''' Selected card row. Nothing always resets the view through priViewScheda. A different row
    ''' refreshes it. Assigning the same row again does nothing, so the grid is not rebuilt.
    ''' </summary>
    Public Property SelectedCard() As cemfuDataSet.docFTVRSchedaRow
        Get
            Return rowSelectedCard
        End Get
        Protected Set(ByVal value As cemfuDataSet.docFTVRSchedaRow)
            If value Is Nothing Then
                ' Clearing runs priViewScheda(Nothing), which in turn clears SelectedAR and
                ' SelectedARField.
                rowSelectedCard = Nothing : priViewScheda(rowSelectedCard)
            ElseIf rowSelectedCard IsNot value Then
                rowSelectedCard = value : priViewScheda(rowSelectedCard)
            End If
        End Set
    End Property

    Private rowSelectedAR As cemfuDataSet.docFTVRSchedaARRow
    ''' <summary>
    ''' Selected AR row; each change rebuilds the field grid through priViewAR.
    ''' </summary>
    Public Property SelectedAR() As cemfuDataSet.docFTVRSchedaARRow
        Get
            Return rowSelectedAR
        End Get
        Protected Set(ByVal value As cemfuDataSet.docFTVRSchedaARRow)
            ' controllo se è cambiato e se ho dei dati 
            If value IsNot Nothing AndAlso grdAR IsNot Nothing Then grdAR.EndEdit()

            If value Is Nothing Then
                rowSelectedAR = Nothing : priViewAR(rowSelectedAR)
            ElseIf rowSelectedAR IsNot value Then
                rowSelectedAR = value : priViewAR(rowSelectedAR)
            End If
        End Set
    End Property

    Private rowSelectedARField As cemfuDataSet.docFTVRSchedaARCampoRow
    ''' <summary>
    ''' Selected field row. Unlike the other selections, every assignment is stored and updates the
    ''' toolbar, even when the same row is assigned again.
    ''' </summary>
    Public Property SelectedARField() As cemfuDataSet.docFTVRSchedaARCampoRow
        Get
            Return rowSelectedARField
        End Get
        Protected Set(ByVal value As cemfuDataSet.docFTVRSchedaARCampoRow)
            rowSelectedARField = value

            ' The Before and After edit commands of the structure bar are enabled only while a
            ' field is selected.
            Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or enGenericTreeStructureEditCommandTypes.[Edit]) = (value IsNot Nothing)
            Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or enGenericTreeStructureEditCommandTypes.[Edit]) = (value IsNot Nothing)
        End Set
    End Property

    Private sTipo As String
    ''' <summary>
    ''' Document type derived from SelectedDocument; it decides which column supplies the CI.
    ''' </summary>
    Public Property Tipo() As String
        Get
            Return sTipo
        End Get
        Protected Set(ByVal value As String)
            sTipo = value
        End Set
    End Property

#Region " TREE VIEW COMMANDS "

#Region " SCHEDA "
    ''' <summary>
    ''' Creates a card of the given type and applicability together with its single AR row. It
    ''' returns Nothing, and adds nothing, when a card with the same Applicabile and Tipo already
    ''' exists or when an exception is logged. The caller reloads the tree only for a non-Nothing
    ''' result.
    ''' </summary>
    Private Function priNewScheda(ByVal byApp As Byte, ByVal sTipo As String) As cemfuDataSet.docFTVRSchedaRow
        Dim dRow As cemfuDataSet.docFTVRSchedaRow = Nothing
        Try
            Dim SchedaTable As cemfuDataSet.docFTVRSchedaDataTable
            ' The dataset is reached through ConsumerDataSource, so it is the same instance loaded
            ' by sync.
            Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
            Dim rowScheda() As cemfuDataSet.docFTVRSchedaRow


            ' Cerca se c'è già una scheda con la stessa applicabilità e lo stesso tipo
            rowScheda = CType(dDataSet.docFTVRScheda.Select(String.Format(" Applicabile = {0} AND Tipo = '{1}' ", byApp, sTipo)), cemfuDataSet.docFTVRSchedaRow())
            ' controllo se c'è
            If rowScheda Is Nothing OrElse rowScheda.Length = 0 Then
                ' The same GUID is used for the card and its AR row; priViewScheda finds the AR by
                ' the card's GUID, and priDeleteScheda relies on this too.
                Dim gScheda As Guid = Guid.NewGuid

                ' sposto la selezione nel database Scheda
                SchedaTable = dDataSet.docFTVRScheda
                dRow = SchedaTable.NewdocFTVRSchedaRow

                dRow.GUID = gScheda
                ' The card is attached to the document opened in this form.
                dRow.GUIDP_DOC = Me.Parameters.ObjectGUID
                dRow.Tipo = sTipo
                dRow.Applicabile = byApp
                dRow.SetConformeNull()
                dRow.SetdtSchedaNull()
                dRow.SetFirmaNull()
                dRow.SetMansioneNull()
                dRow.SetNoteNull()
                SchedaTable.AdddocFTVRSchedaRow(dRow)

                ' Inserisco una sola riga di AR di default con GUIDP_VRScheda = al GUID della scheda.
                Dim ARTable As cemfuDataSet.docFTVRSchedaARDataTable
                Dim dRowAR As cemfuDataSet.docFTVRSchedaARRow

                ' sposto la selezione nel database AR
                ARTable = dDataSet.docFTVRSchedaAR
                dRowAR = ARTable.NewdocFTVRSchedaARRow

                ' Sharing the card's GUID makes the AR row findable with
                ' docFTVRSchedaAR.FindByGUID(card GUID).
                dRowAR.GUID = gScheda
                dRowAR.GUIDP_VRScheda = gScheda
                dRowAR.SetCINull()
                ' Revision is the applicability as two hex digits: 1 gives "01" and 255 gives
                ' "FF".
                dRowAR.Revisione = String.Format("{0:X2}", byApp)
                ARTable.AdddocFTVRSchedaARRow(dRowAR)
            End If

        Catch ex As Exception
            ' A failure part-way can leave the card row already added; only the return value is
            ' cleared.
            dRow = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return dRow
    End Function

    ''' <summary>
    ''' Removes a card and everything under it from the dataset: fields first, then AR rows, then
    ''' the card. It returns True only if the card row itself was found and deleted, so a missing
    ''' card reports failure even if children were removed.
    ''' </summary>
    Private Function priDeleteScheda(ByVal gGUIDScheda As Guid) As Boolean
        Dim bExecuted As Boolean = False
        Try
            ' Recupero il dataset interno
            Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
            Dim aDelCampi() As cemfuDataSet.docFTVRSchedaARCampoRow
            Dim aDelAR() As cemfuDataSet.docFTVRSchedaARRow
            Dim dRowScheda As cemfuDataSet.docFTVRSchedaRow

            ' cancello eventuali campi 
            aDelCampi = CType(dDataSet.docFTVRSchedaARCampo.Select(String.Format(" GUIDP_AR = '{0}' ", gGUIDScheda.ToString)), cemfuDataSet.docFTVRSchedaARCampoRow())
            If Not (aDelCampi Is Nothing OrElse aDelCampi.Length = 0) Then
                For Each dRowCampo As cemfuDataSet.docFTVRSchedaARCampoRow In aDelCampi
                    dRowCampo.Delete()
                Next
            End If

            '  Elimino le righe nell'AR che puntano alla GUIDP_VRScheda = a gGUIDScheda
            aDelAR = CType(dDataSet.docFTVRSchedaAR.Select(String.Format(" GUIDP_VRScheda = '{0}' ", gGUIDScheda.ToString)), cemfuDataSet.docFTVRSchedaARRow())
            If Not (aDelAR Is Nothing OrElse aDelAR.Length = 0) Then
                For Each dRowRow As cemfuDataSet.docFTVRSchedaARRow In aDelAR
                    dRowRow.Delete()
                Next
            End If

            ' cancello le schede
            dRowScheda = dDataSet.docFTVRScheda.FindByGUID(gGUIDScheda)
            If dRowScheda IsNot Nothing Then
                dRowScheda.Delete()
                bExecuted = True
            End If
        Catch ex As Exception
            bExecuted = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bExecuted
    End Function
#End Region

#Region " AR "
#End Region

#Region " CAMPO "
    ''' <summary>
    ''' Appends a field to the AR of the selected card. Without a selected card it adds nothing and
    ''' returns Nothing. In every case the grid is rebuilt for the current SelectedAR in Finally.
    ''' </summary>
    Private Function priNewCampo() As cemfuDataSet.docFTVRSchedaARCampoRow
        Dim dRowCampo As cemfuDataSet.docFTVRSchedaARCampoRow = Nothing
        Try
            ' Recupero il dataset interno
            Dim dDataSet As cemfuDataSet
            Dim guidScheda As Guid
            Dim guidNewCampo As Guid
            Dim aResultRow() As cemfuDataSet.docFTVRSchedaARCampoRow ' recupero gli eventuali campi
            ' Ordine starts at 1, and a new field goes after the existing ones. With fields at
            ' Ordine 1, 2 and 4 it gets Ordine 5 and the title "Campo 5".
            Dim iIndex As Integer = 1

            ' aggiungo il campo solo se c'è una scheda selezionata
            If Me.SelectedCard IsNot Nothing Then
                ' recupero il dataset interno
                dDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
                ' recupero il GUID della scheda 
                guidScheda = Me.tvStruttura.SelectedNode.GUID
                ' genero un nuovo GUID per il campo
                guidNewCampo = System.Guid.NewGuid

                ' recupero gli eventuali campi
                aResultRow = DirectCast(dDataSet.docFTVRSchedaARCampo.Select(String.Format(" GUIDP_AR = '{0}' ", guidScheda.ToString)), cemfuDataSet.docFTVRSchedaARCampoRow())
                ' determino il nuovo ordine
                If Not (aResultRow Is Nothing OrElse aResultRow.Length = 0) Then
                    ' Rows with a null Ordine are ignored, so they never affect the new position.
                    For Each dRowExisting As cemfuDataSet.docFTVRSchedaARCampoRow In aResultRow
                        If Not dRowExisting.IsOrdineNull AndAlso dRowExisting.Ordine >= iIndex Then iIndex = dRowExisting.Ordine + 1
                    Next
                End If

                ' richiedo il nuovo campo 
                dRowCampo = dDataSet.docFTVRSchedaARCampo.NewdocFTVRSchedaARCampoRow
                dRowCampo.GUID = guidNewCampo
                ' The parent is the selected tree node's GUID, which is the card GUID and
                ' therefore also the AR row's GUID.
                dRowCampo.GUIDP_AR = guidScheda
                dRowCampo.Tipo = "EDI"
                dRowCampo.Formato = "RTF"
                dRowCampo.Stato = "RWR"
                dRowCampo.Ordine = iIndex
                ' The title uses the same number as the order, for example "Campo 3" for Ordine 3.
                dRowCampo.Titolo = BaseApp.GetStringFormat("Campo {0}", iIndex)
                dRowCampo.SetDSNull()
                dRowCampo.SetValoreNull()
                dRowCampo.SetNoteNull()
                dDataSet.docFTVRSchedaARCampo.AdddocFTVRSchedaARCampoRow(dRowCampo)
            End If
        Catch ex As Exception
            dRowCampo = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Runs even on failure, so the grid always matches the field table after this call.
            Me.priViewAR(Me.SelectedAR)
        End Try
        Return dRowCampo
    End Function

    ''' <summary>
    ''' Swaps Ordine between the selected field and its nearest neighbour in the chosen direction
    ''' within the same AR. With fields at 1, 2 and 4, moving 2 down filters Ordine &gt; 2 sorted
    ''' ascending, finds 4, and swaps to give 4 and 2. With no neighbour nothing changes, yet the
    ''' row is still returned.
    ''' </summary>
    Private Function priMoveCampo(ByVal boIncrement As Boolean) As cemfuDataSet.docFTVRSchedaARCampoRow
        ' campo selezionato
        Dim dRow As cemfuDataSet.docFTVRSchedaARCampoRow = Me.SelectedARField
        Try
            If dRow Is Nothing = False Then
                Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
                ' A null Ordine is treated as 0, so moving such a field up finds only fields with
                ' negative Ordine.
                Dim iIndexBase As Integer = If(dRow.IsOrdineNull, 0, dRow.Ordine)
                Dim aResultRow() As cemfuDataSet.docFTVRSchedaARCampoRow
                Dim sFilter As String
                Dim sSort As String

                ' definisco le condizioni per estrarre il prossimo campo (già ordinati)
                sFilter = If(boIncrement, String.Format(" Ordine > {0} AND GUIDP_AR = '{1}' ", iIndexBase, dRow.GUIDP_AR), String.Format(" Ordine < {0} AND GUIDP_AR = '{1}' ", iIndexBase, dRow.GUIDP_AR))
                ' Sorting ascending when moving down, and descending when moving up, puts the
                ' nearest neighbour in position 0.
                sSort = If(boIncrement, " Ordine ASC ", " Ordine DESC ")

                ' seleziono la prima riga 
                aResultRow = CType(dDataSet.docFTVRSchedaARCampo.Select(sFilter, sSort), cemfuDataSet.docFTVRSchedaARCampoRow())

                ' se la trovo modifico l'indice
                If aResultRow IsNot Nothing AndAlso aResultRow.Length > 0 Then
                    Dim dRowMove As cemfuDataSet.docFTVRSchedaARCampoRow = aResultRow(0)    ' campo 
                    Dim iOrdine As Integer = If(dRowMove.IsOrdineNull, 0, dRowMove.Ordine)  ' indice su quello che si muove 

                    ' The two assignments swap the values; neither value is renumbered, so gaps
                    ' such as 1, 2, 4 remain.
                    dRowMove.Ordine = iIndexBase
                    dRow.Ordine = iOrdine
                End If
            End If
        Catch ex As Exception
            ' Returning Nothing after an error makes the caller refresh the display instead of
            ' reloading the tree.
            dRow = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return dRow
    End Function

    ''' <summary>
    ''' Removes one field by GUID. It returns False when no such row exists or deletion throws.
    ''' </summary>
    Private Function priDeleteCampo(ByVal gGUIDCampo As Guid) As Boolean
        Dim bExecuted As Boolean = False
        Try
            ' Recupero il dataset interno
            Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
            Dim dRow As cemfuDataSet.docFTVRSchedaARCampoRow

            ' cancello il campo
            dRow = dDataSet.docFTVRSchedaARCampo.FindByGUID(gGUIDCampo)
            If dRow IsNot Nothing Then
                ' Marks the row deleted in the dataset; eUpdate includes docFTVRSchedaARCampo when
                ' saving.
                dRow.Delete()
                bExecuted = True
            End If
        Catch ex As Exception
            bExecuted = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bExecuted
    End Function
#End Region

#End Region

#Region " VIEW COMMANDS "

    ''' <summary>
    ''' Moves the view from a card to its AR: the AR row with the card's GUID is selected and the
    ''' field selection is cleared. Nothing clears both.
    ''' </summary>
    Private Sub priViewScheda(ByVal rowScheda As cemfuDataSet.docFTVRSchedaRow)
        ' resetto la vista
        If rowScheda Is Nothing Then
            Me.SelectedAR = Nothing
            Me.SelectedARField = Nothing
            Exit Sub
        End If

        Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
        ' FindByGUID returns Nothing when the card has no AR row; SelectedAR then clears the grid.
        Me.SelectedAR = dDataSet.docFTVRSchedaAR.FindByGUID(rowScheda.GUID)
        Me.SelectedARField = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds grdAR's columns from the AR's fields in Ordine order and shows the grid in the
    ''' detail panel. With no AR, no fields or an error, the panel is emptied instead.
    ''' </summary>
    Private Sub priViewAR(ByVal rowAR As cemfuDataSet.docFTVRSchedaARRow)
        Dim bValidView As Boolean = False
        Try
            If rowAR Is Nothing = False Then
                ' Recupero il dataset interno
                Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)
                ' definizione del filtro
                Dim sFilter As String = String.Format(" GUIDP_AR = '{0}' ", rowAR.GUID.ToString)
                ' eseguo una selezione di tutti i campi associati ordinati 
                Dim rowsCampo As cemfuDataSet.docFTVRSchedaARCampoRow() = DirectCast(dDataSet.docFTVRSchedaARCampo.Select(sFilter, " Ordine ASC "), cemfuDataSet.docFTVRSchedaARCampoRow())
                ' calcolo il numero delle colonne
                Dim iMax As Integer = If(rowsCampo Is Nothing, 0, rowsCampo.Length)
                ' controllo che abbia dei campi
                If iMax > 0 Then
                    ' Grid column position. It advances once per field, and once more for the
                    ' extra picture column of an EDI field.
                    Dim iIndex As Integer = 0
                    Dim rowsCampoPic() As cemfuDataSet.docFTVRSchedaARCampoRow

                    ' calcolo il numero delle colonne
                    sFilter &= " AND (Tipo = 'EDI' OR Tipo IS NULL) "
                    ' Each EDI field, or field with null Tipo, needs two columns, so they are
                    ' counted twice. For example, three fields of which two are EDI give 3 + 2 = 5
                    ' columns.
                    rowsCampoPic = DirectCast(dDataSet.docFTVRSchedaARCampo.Select(sFilter), cemfuDataSet.docFTVRSchedaARCampoRow())
                    ' aggiungo il numero anche se questi non compaiono nella vista
                    If Not (rowsCampoPic Is Nothing OrElse rowsCampoPic.Length = 0) Then iMax += rowsCampoPic.Length
                    ' resetto la grid
                    grdAR.Schema.Count = iMax

                    ' devo aggiungere i draws 
                    For Each drCampoEDI As cemfuDataSet.docFTVRSchedaARCampoRow In rowsCampo
                        ' The text column for this field; its GUID and Source tie the column back
                        ' to the field row.
                        Dim dColumn As grdCampiRtfDataGridView.clCampo = grdAR.Schema(iIndex)
                        If dColumn IsNot Nothing Then
                            ' A null Tipo is treated as EDI here, matching the Tipo IS NULL term
                            ' used when counting columns.
                            Dim sTipo As String = If(drCampoEDI.IsTipoNull, "EDI", drCampoEDI.Tipo)

                            ' rendo visibile il campo (testo)
                            dColumn.GUID = drCampoEDI.GUID
                            dColumn.Tipo = sTipo
                            dColumn.Formato = If(drCampoEDI.IsFormatoNull, "RTF", drCampoEDI.Formato)
                            dColumn.Stato = If(drCampoEDI.IsStatoNull, "RWR", drCampoEDI.Stato)
                            dColumn.Titolo = If(drCampoEDI.IsTitoloNull, String.Empty, drCampoEDI.Titolo.Trim)
                            ' Paragraph tags become line breaks, so "<p>a</p><p>b</p>" becomes
                            ' "<br>a<br>b".
                            dColumn.DS = If(drCampoEDI.IsDSNull, String.Empty, drCampoEDI.DS.Replace("<p>", "<br>").Replace("</p>", String.Empty))
                            dColumn.Valore = If(drCampoEDI.IsValoreNull, Nothing, drCampoEDI.Valore)
                            dColumn.Source = drCampoEDI

                            ' controllo se è un EDI allora posso aggiungere un PIC
                            If sTipo = "EDI" Then
                                ' aumento l'index
                                iIndex += 1
                                ' ottengo la nuova colonna 
                                dColumn = grdAR.Schema(iIndex)

                                ' rendo visibile il campo (immagine)
                                dColumn.GUID = drCampoEDI.GUID ' vuole lo stesso guid padre
                                ' The picture column shares the field's GUID and Source, so both
                                ' columns edit the same field row.
                                dColumn.Tipo = "PIC"
                                dColumn.Formato = If(drCampoEDI.IsFormatoNull, "RTF", drCampoEDI.Formato)
                                dColumn.Stato = If(drCampoEDI.IsStatoNull, "RWR", drCampoEDI.Stato)
                                dColumn.Titolo = String.Empty
                                dColumn.DS = String.Empty
                                dColumn.Valore = Nothing
                                dColumn.Source = drCampoEDI
                            End If
                        End If
                        ' incremento l'indice 
                        iIndex += 1
                    Next
                    ' Only a completed loop counts as valid; an AR without fields leaves this
                    ' False and the panel is emptied.
                    bValidView = True
                Else
                    ' resetto la grid
                    grdAR.Schema.Count = 0
                End If
            End If
        Catch ex As Exception
            bValidView = False
            ' An exception clears the grid schema so it never shows a half-built set of columns.
            grdAR.Schema.Count = 0
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' refresh the Grid
            If bValidView Then
                ' The schema is applied to the grid only after every column has been set.
                grdAR.RefreshSchema()
                ' se non sta visualizzando la griglia, allora visualizzala
                If Me.cSplitExtender.DetailPanel.InnerControl IsNot Me.grdAR Then Me.cSplitExtender.DetailPanel.InnerControl = grdAR
            Else
                ' visualizza la scheda vuota 
                Me.cSplitExtender.DetailPanel.InnerControl = Nothing
            End If
        End Try
    End Sub


    '--------------------------------------------------------------------------
    ' Syncronization
    '--------------------------------------------------------------------------
    Private Sub frmDocVRSCX_eBeforeSync(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eBeforeSync
        ' Builds the DOCFTVR_VIEW join table, with the listed columns, before data is loaded.
        Me.cDsHelper.CreateJoinDataTable(DOCFTVR_VIEW, Me.ConsumerDataSource.Tables("docFTVR"), DOCFTVR_VIEW_FIELDS)
    End Sub

    ''' <summary>
    ''' Lists the tables to load with the document, from FascicoloTecnico down to the fields.
    ''' </summary>
    Private Sub frmDocVRSCX_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        e.Command.ChildTables.Add("FascicoloTecnico")
        e.Command.ChildTables.Add("docFTVR")

        e.Command.ChildTables.Add("docFTVRScheda")
        e.Command.ChildTables.Add("docFTVRSchedaAR")
        e.Command.ChildTables.Add("docFTVRSchedaARCampo")
    End Sub

    ''' <summary>
    ''' Completes loading: fills the join view, selects the main document, which also sets Tipo and
    ''' CI, and creates the report manager. Any exception is logged and loading continues.
    ''' </summary>
    Private Sub frmDocVRSCX_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles Me.eAfterSync
        Try
            Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

            ' popolo soltanto i campi che servono 
            Me.cDsHelper.InsertJoinIntoDataTable(Me.ConsumerDataSource.Tables(DOCFTVR_VIEW), dDataSet.docFTVR, DOCFTVR_VIEW_FIELDS)

            ' individuo il documento principale
            Me.SelectedDocument = dDataSet.FascicoloTecnico.FindByGUID(Me.Parameters.ObjectGUID)

            ' carico il ReportManager che sarà aggiornato dopo aver caricato i dati del report.
            Me.ReportManager = New clReportMan("docFTVR.SCX", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            Me.ReportManager.InitAutorizzazioni(14034, 14035, Me.AutorizzazioneUtente, 15034, 15035)

            ' importante accettare le modifiche.
            dDataSet.AcceptChanges()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as eAfterSync, followed by a reload of the tree from the docFTVR row with the
    ''' document's GUID.
    ''' </summary>
    <Obsolete("Use OpenDOC defined in WinManager")> _
    Private Sub frmDocVRSCX_eAfterSync_Legacy(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
        Try
            Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

            ' popolo soltanto i campi che servono 
            Me.cDsHelper.InsertJoinIntoDataTable(Me.ConsumerDataSource.Tables(DOCFTVR_VIEW), dDataSet.docFTVR, DOCFTVR_VIEW_FIELDS)

            ' individuo il documento principale
            Me.SelectedDocument = dDataSet.FascicoloTecnico.FindByGUID(Me.Parameters.ObjectGUID)

            ' carico il ReportManager che sarà aggiornato dopo aver caricato i dati del report.
            Me.ReportManager = New clReportMan("docFTVR.SCX", If(String.IsNullOrEmpty(BaseApp.Localisation), "it", BaseApp.Localisation.ToLowerInvariant))
            AddHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
            Me.ReportManager.InitAutorizzazioni(14034, 14035, Me.AutorizzazioneUtente, 15034, 15035)

            ' importante accettare le modifiche.
            dDataSet.AcceptChanges()

            ' aggiungo alle selezioni fatte dalla Business logic la lista delle selezioni all'interno dub cemfu table.
            Me.tvStruttura.ReloadTree(dDataSet.docFTVR.FindByGUID(Me.Parameters.ObjectGUID))
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    '--------------------------------------------------------------------------
    Private Sub frmDocVRSCX_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The tree is loaded on Load starting from the docFTVR row whose GUID is the document's
        ' ObjectGUID.
        Try
            Dim dDataSet As cemfuDataSet = CType(Me.ConsumerDataSource, cemfuDataSet)

            ' aggiungo alle selezioni fatte dalla Business logic la lista delle selezioni all'interno dub cemfu table.
            Me.tvStruttura.ReloadTree(dDataSet.docFTVR.FindByGUID(Me.Parameters.ObjectGUID))
        Catch ex As Exception
            ' Errors while building the tree are logged, and the form still opens.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    '--------------------------------------------------------------------------
    Private Sub frmDocVRSCX_eUpdate(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        ' Same table list as eSync, so every table loaded with the document is also included when
        ' it is saved.
        e.Command.ChildTables.Add("FascicoloTecnico")

        e.Command.ChildTables.Add("docFTVR")

        e.Command.ChildTables.Add("docFTVRScheda")
        e.Command.ChildTables.Add("docFTVRSchedaAR")
        e.Command.ChildTables.Add("docFTVRSchedaARCampo")
    End Sub


    '---------------------------------------------------
    ' Stampa
    '---------------------------------------------------
    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As PrepareDataForReportCancelEventArgs)
        ' eseguo una formula che restituisce i parametri ripetuti localmente.
        Dim dsLocalData As DataSet = DirectCast(BaseApp.Current, CEMApp).LocalReportDataSource
        ' Report parameters are set only when the application's local report data holds a
        ' LocalReportFormula table; otherwise they are left as they are.
        Dim dtFormula As DataTable = If(dsLocalData.Tables.Contains("LocalReportFormula"), dsLocalData.Tables("LocalReportFormula"), Nothing)

        If dtFormula IsNot Nothing Then
            Me.ReportManager.ReportParameter(enDefaultReportParameters.FormulaTable.ToString) = dtFormula
            ' The culture parameter refers to the report's own ReportLocale formula.
            Me.ReportManager.ReportParameter(enDefaultReportParameters.CampoCultureInfo.ToString) = "{@ReportLocale}"
        End If
    End Sub


    '---------------------------------------------------
    Private Sub tvStruttura_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any change of tree selection is passed to priViewNode with the newly selected node.
        Me.priViewNode(Me.tvStruttura.SelectedNode)
    End Sub

#End Region

    ''' <summary>
    ''' The constructor sets the child z-order and runs the extra setup only at run time. No data is
    ''' loaded here; that happens in Init and the sync events.
    ''' </summary>
    Public Sub New()
        ' NOTA: non metto abbastanza autorizzazione minima richiesta perchè ci dovrebbe lavorare solo chi abilita alla modifica
        Me.cAutMin = Nothing

        ' pre-init
        Me.InitializeComponent()

        ' pannello dettaglio
        Me.Controls.SetChildIndex(Me.panMain, 0)
        '
        'ToolBar Principali
        '
        Me.Controls.SetChildIndex(Me.barMain, 1)
        ' In WinForms docking, controls with higher child indexes are laid out first, so barMenu
        ' and then barMain take their space before panMain.
        Me.Controls.SetChildIndex(Me.barMenu, 2)

        ' Font fixing and InitializeMoreComponent are skipped in the designer.
        If Not BaseApp.DesignMode Then
            ' correggo eventuali font di default
            BaseApp.FixDefaultFont(Me.Controls)

            Me.InitializeMoreComponent()
        End If
    End Sub

End Class
