' Provides the command wiring, permission rules and edit operations for a docked document form
' that has a structure tree (tvStruttura), tabs of schedule rows (tabAR) and a field grid (grdAR).
' priInitializeCommands connects menus, bars, tabs and form events so that item clicks go through
' cmd_Click to OnExecuteUICommand, and tab changes update SelectedRow. The minimum authorization
' is cached in cAutMin until InitializeMultiUser clears it, and AbilitaControlli turns the user's
' authorization into EnableControls, which several Can* properties check. Copy puts a standalone
' dataset of the selected row and its related rows on the clipboard, and Cut deletes only after
' Copy has set bCopiaRiuscita.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces.Selection
Imports Jallavik.Macchine.Reports

Partial Public Class frmDocVRVR2
    Inherits frmDocVR
    Implements ISupportsEditExtended, Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceWindow, Jallavik.Macchine.Core.WinManager.Interfaces.IWinManagerReferenceSelection(Of Datasets.cemfuDataSet.docFTVRSchedaARRow)


#Region "Executeuicommand"

    ''' <summary>
    ''' Shared click handler for tool strip items: the item's Name becomes the command name and its
    ''' Tag the argument; senders that are not a ToolStripItem are ignored.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim obj As ToolStripItem
        If TypeOf sender Is ToolStripItem Then
            obj = CType(sender, ToolStripItem)
            Me.OnExecuteUICommand(sender, obj.Name, obj.Tag)
        End If

    End Sub

    ''' <summary>
    ''' Builds a drop-down's items the first time it opens. Items are created only while the
    ''' drop-down is empty, so later openings reuse them instead of adding duplicates.
    ''' </summary>
    Private Sub command_DropDownOpening(ByVal sender As Object, ByVal args As EventArgs)
        Dim obj As ToolStripDropDownItem
        Dim items As ToolStripItem()
        If sender IsNot Nothing Then
            If TypeOf sender Is ToolStripDropDownItem Then
                obj = CType(sender, ToolStripDropDownItem)
                If obj.DropDownItems.Count = 0 Then
                    ' The item's Tag must be set, because its text is the key handed to
                    ' clContextMenuManager; each created item is wired back to cmd_Click.
                    items = clContextMenuManager.CreateItems(obj.Tag.ToString(), AddressOf Me.cmd_Click)
                    ' An empty or Nothing result adds nothing, so the drop-down stays empty and
                    ' creation is tried again on the next opening.
                    If items IsNot Nothing AndAlso items.Length > 0 Then
                        obj.DropDownItems.AddRange(items)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tab carries its schedule row in Tag. Only a tab whose Tag is a docFTVRSchedaARRow
    ''' changes SelectedRow; any other tab leaves the current selection as it was.
    ''' </summary>
    Private Sub tabAR_SelectedTabChanged(ByVal sender As Object, ByVal e As Framework.UI.Tabs.SelectedTabChangedEventArgs)

        If e.SelectedTab IsNot Nothing AndAlso TypeOf CType(e.SelectedTab, ToolStripItem).Tag Is Datasets.cemfuDataSet.docFTVRSchedaARRow Then
            Me.SelectedRow = CType(CType(e.SelectedTab, ToolStripItem).Tag, Datasets.cemfuDataSet.docFTVRSchedaARRow)
        End If
    End Sub
#End Region

#Region "Menu Context Tree"
    ''' <summary>
    ''' Refreshes the enabled state each time the menu opens. Entries are looked up by key, so a
    ''' missing entry is skipped; with no menu or an empty one nothing changes.
    ''' </summary>
    Private Sub mnuContextMenuTree_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        If mnuContextMenuTree IsNot Nothing AndAlso mnuContextMenuTree.Items.Count > 0 Then

            If mnuContextMenuTree.Items.ContainsKey("buTreeAdd") Then
                mnuContextMenuTree.Items("buTreeAdd").Enabled = Me.EnableControls
            End If
            If mnuContextMenuTree.Items.ContainsKey("buTreeTools") Then
                mnuContextMenuTree.Items("buTreeTools").Enabled = Me.EnableControls
            End If
            If mnuContextMenuTree.Items.ContainsKey("mnuEditRename") Then
                ' Rename also needs a selected tree node, while add and tools depend only on
                ' EnableControls.
                mnuContextMenuTree.Items("mnuEditRename").Enabled = Me.EnableControls AndAlso tvStruttura.SelectedNode IsNot Nothing
            End If
        End If
    End Sub
#End Region

#Region "Generic"
    ''' <summary>
    ''' Each call adds every handler again, so calling it twice would make each command fire twice.
    ''' </summary>
    Private Sub priInitializeCommands()
        Try
            ' mnuContextMenuTree_Opening tests this field for Nothing before using it.
            mnuContextMenuTree = Nothing

            If barMenu.Items.ContainsKey("mnuEdit") Then
                With CType(barMenu.Items("mnuEdit"), System.Windows.Forms.ToolStripMenuItem)
                    ' A menu reference is filled only when it is still Nothing and the Edit menu
                    ' holds an item with that key; otherwise the field stays as it was.
                    If Me.mnuEditPictures Is Nothing AndAlso .DropDownItems.ContainsKey("tbrPictures") Then
                        Me.mnuEditPictures = CType(.DropDownItems("tbrPictures"), ToolStripMenuItem)
                    End If

                    If Me.mnuEditRename Is Nothing AndAlso .DropDownItems.ContainsKey("mnuEditRename") Then
                        Me.mnuEditRename = CType(.DropDownItems("mnuEditRename"), ToolStripMenuItem)
                    End If
                End With
            End If

            AddHandler Me.FormClosed, AddressOf Me.frmDocVRVR2_FormClosed_Commands
            AddHandler Me.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand
            AddHandler Me.GettingISupportsEditState, AddressOf Me.frmDocVRVR2_GettingISupportsEditState

            AddHandler tbrPictures.Click, AddressOf Me.cmd_Click
            ' The three bars share the form's ExecuteUICommand handler, so their commands and the
            ' form's own are handled in one place.
            AddHandler barStruttura.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand
            AddHandler barTitolo.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand
            AddHandler mnuARAdd.Click, AddressOf Me.cmd_Click
            AddHandler buAROpzioni.DropDownOpening, AddressOf Me.command_DropDownOpening
            AddHandler tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged
            AddHandler barScheda.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand

        Catch ex As Exception

            ' On any failure every handler added above is removed. RemoveHandler for a handler
            ' that was never added has no effect, so this holds wherever the failure happened.
            RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand
            RemoveHandler Me.GettingISupportsEditState, AddressOf Me.frmDocVRVR2_GettingISupportsEditState

            RemoveHandler tbrPictures.Click, AddressOf Me.cmd_Click
            RemoveHandler barStruttura.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand
            RemoveHandler barTitolo.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand
            RemoveHandler mnuARAdd.Click, AddressOf Me.cmd_Click
            RemoveHandler buAROpzioni.DropDownOpening, AddressOf Me.command_DropDownOpening
            RemoveHandler tabAR.SelectedTabChanged, AddressOf Me.tabAR_SelectedTabChanged
            RemoveHandler barScheda.ExecuteUICommand, AddressOf Me.frmDocVRVR2_ExecuteUICommand

            RemoveHandler Me.FormClosed, AddressOf Me.frmDocVRVR2_FormClosed_Commands
            ' The exception is logged and not rethrown, so the form goes on without these
            ' commands.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub


#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only when disposing is True; the base Dispose sits in Finally so
        ' it runs even if that call throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocVRVR2))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Resources\Help\Help.chm")
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 70)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(624, 569)
        Me.panMain.SplitterDistance = 246
        Me.panMain.TabIndex = 3
        '
        'frmDocVRVR2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 661)
        Me.Controls.Add(Me.panMain)
        Me.DockAreas = CType(((((((DockAreas.Float Or DockAreas.DockLeft) _
            Or DockAreas.DockRight) _
            Or DockAreas.DockTop) _
            Or DockAreas.DockBottom) _
            Or DockAreas.Document)), DockAreas)
        Me.EnableControls = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocVRVR2"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowHint = DockState.Unknown
        Me.Text = "frmDocFTVRVR2"
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Restituisce la Autorizzazione minima richiesta per accedere al form
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get
            ' cAutMin is computed once and reused until InitializeMultiUser sets it back to
            ' Nothing.
            If Me.cAutMin Is Nothing Then
                If clUtente.CurrentUser.Ruolo = enRuoliUtente.Progettista Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Tecnico Then
                    ' proLoadRelazioni is called before GUIDP_Azienda and GUIDP_Progetto are read
                    ' just below.
                    proLoadRelazioni()
                    Me.cAutMin = clUtente.LibreriaAutorizzazioni(12354)

                    'devo impostare A Tutti i progetti la autorizzazione
                    'qui le proprietà gestite vengono settate in accesso totale

                    If cAutMin IsNot Nothing AndAlso clUtente.CurrentUser.Ruolo = enRuoliUtente.Progettista Then
                        ' Progettista gets Tutto on the company GUID and Tecnico on the project
                        ' GUID; other roles take authorization 12305 unchanged.
                        cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto
                    End If
                Else
                    Me.cAutMin = clUtente.LibreriaAutorizzazioni(12305)
                End If
            End If
            ' If the library lookup gave Nothing in either branch, the base class's requirement is
            ' used instead.
            If Me.cAutMin Is Nothing Then
                Me.cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If
            Return Me.cAutMin
        End Get
    End Property

    ''' <summary>
    ''' Imposta l'oggetto che conterrà la libreria che
    ''' esprime le autorizzazioni dell'utente corrente
    ''' </summary>
    ''' <value></value>
    ''' <remarks>Generalmente è clUtente.CurrentUser.LibreriaAutorizzazioni,
    ''' da sovrascrivere nella form solo in casi particolari.
    ''' (Per esempio nel campo la barra del tempo lineare).
    ''' E' possibile usare per tutte le form un unico oggetto-autorizzazione
    ''' </remarks>
    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal Value As clAutorizzazioneUtente)
            ' For Tecnico or Progettista with authorization 12354 or 12374, when the form's object
            ' GUID has no value yet but the company or project GUID has Tutto, Tutto is written
            ' onto the object GUID as well. Value is changed in place before it is handed to the
            ' base setter.
            If clUtente.CurrentUser.Ruolo = enRuoliUtente.Tecnico Or clUtente.CurrentUser.Ruolo = enRuoliUtente.Progettista Then
                If (Value.Id = 12354 Or Value.Id = 12374) AndAlso Value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.NonApplicato Then
                    proLoadRelazioni()
                    If Value.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto Or Value.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto Then
                        ' Guid.Empty is skipped, so a form without an object GUID gets no
                        ' per-object entry.
                        If Not Parameters.ObjectGUID = Guid.Empty Then
                            'nella maniera in cui è stata fatta la superUser ti rovinava l'autorizzazione di uno specifico progetto
                            Value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto
                        End If
                    End If
                End If
            End If
            MyBase.AutorizzazioneUtente = Value
        End Set
    End Property
    ''' <summary>
    ''' Asks for authorization from another user. 12354 and 12374 also pass the "PROGETTO" entry of
    ''' ExtraParameters as text, so that entry must exist for those IDs; other IDs use the base
    ''' behaviour.
    ''' </summary>
    Public Overrides Function GeneraMostraErrore() As Jallavik.Framework.Users.enAutorizzazioneElevata
        ' AutorizzazioneMinimaRichiesta is cached, so both reads in this method return the same
        ' object.
        Dim intId As Integer = Me.AutorizzazioneMinimaRichiesta.ID
        Select Case intId
            Case 12305
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(intId, Me.AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString)

            Case 12354, 12374
                Return clUtente.CurrentUser.GetAuthorizationFromAnotherUser(intId, Me.AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString, ExtraParameters("PROGETTO").ToString)

            Case Else
                Return MyBase.GeneraMostraErrore()
        End Select

    End Function
    ''' <summary>
    ''' For authorization 12354 or 12374, EnableControls is True when any one of the company,
    ''' project or object GUIDs has Tutto. Example: a Tecnico whose project GUID was set to Tutto
    ''' gets True even with nothing on the object GUID.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()

        Dim cAutUtente As clAutorizzazioneUtente = Me.AutorizzazioneUtente


        If cAutUtente.ID = 12354 Or cAutUtente.ID = 12374 Then
            If cAutUtente.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Tutto _
               Or cAutUtente.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Tutto _
               Or cAutUtente.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Tutto Then
                EnableControls = True
            Else
                EnableControls = False

            End If
            ' The base rule is skipped for these two IDs, so only the test above decides
            ' EnableControls.
            Return
        End If

        ' Every other authorization ID is handled by the base class.
        MyBase.AbilitaControlli()
    End Sub

    Public Overrides Function ControllaCondizioni() As Boolean

        ' The answer of DBRevisionCheck for 35 is returned unchanged and decides whether the
        ' form's conditions are met.
        Return Jallavik.Framework.App.BaseApp.Current.EventMan.DBRevisionCheck(35)
    End Function

    Protected Overrides Sub InitializeMultiUser()
        MyBase.InitializeMultiUser()
        ' Cleared after the base setup, so the next read of AutorizzazioneMinimaRichiesta is
        ' recomputed for the current user's role.
        Me.cAutMin = Nothing
    End Sub

    Public Overloads ReadOnly Property CanCopy() As Boolean Implements ISupportsEditExtended.CanCopy
        Get
            ' Copying needs the inner tree focused, a selected node, a selected card whose
            ' Applicabile is set and equals SI, and a selected row. EnableControls is not checked,
            ' so copy stays available when editing is off.
            If tvStruttura.tvStruttura.Focused AndAlso tvStruttura.SelectedNode IsNot Nothing AndAlso _
                Me.SelectedCard IsNot Nothing AndAlso Not Me.SelectedCard.IsApplicabileNull AndAlso Me.SelectedCard.Applicabile = enApplicabile.SI AndAlso Me.SelectedRow IsNot Nothing Then
                Return True


            Else
                Return False
            End If
        End Get
    End Property

    Public Overloads ReadOnly Property CanCut() As Boolean Implements ISupportsEditExtended.CanCut
        Get
            ' Cut is offered only when both deleting and copying are.
            Return Me.CanDelete AndAlso Me.CanCopy
        End Get
    End Property

    Public Overloads ReadOnly Property CanDelete() As Boolean Implements ISupportsEditExtended.CanDelete
        Get
            If Not Me.EnableControls Then
                Return False
            End If
            ' Delete uses this same condition and then chooses between removing the card and
            ' removing the pericolo node.
            Return Me.SelectedPericolo IsNot Nothing AndAlso tvStruttura.SelectedNode IsNot Nothing
        End Get
    End Property

    Public Overloads ReadOnly Property CanPaste() As Boolean Implements ISupportsEditExtended.CanPaste
        Get
            Dim bRet As Boolean = False
            If Not Me.EnableControls Then
                Return False
            End If
            ' Clipboard access can throw; any exception is logged and the property returns False.
            Try
                ' Paste needs the same tree and card conditions as copy, plus clipboard data in
                ' the CLIPFORMAT format that Copy writes.
                bRet = tvStruttura.tvStruttura.Focused AndAlso tvStruttura.SelectedNode IsNot Nothing AndAlso _
                System.Windows.Forms.Clipboard.ContainsData(CLIPFORMAT) AndAlso Me.SelectedCard IsNot Nothing AndAlso Not Me.SelectedCard.IsApplicabileNull _
                AndAlso Me.SelectedCard.Applicabile = enApplicabile.SI

            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return bRet

        End Get
    End Property

    Public Overloads ReadOnly Property CanRedo() As Boolean Implements ISupportsEditExtended.CanRedo
        Get
            ' Undo and redo are never offered, and their menu items are hidden.
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEditExtended.CanSelectAll
        Get
            ' Depends only on focus; EnableControls is not checked.
            Return tvStruttura.tvStruttura.Focused
        End Get
    End Property

    Public Overloads ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEditExtended.CanShowProperties
        Get
            If Not Me.EnableControls Then
                Return False
            End If
            ' Focus is checked on the inner tvStruttura, as in CanCopy and CanPaste.
            If tvStruttura.tvStruttura.Focused AndAlso tvStruttura.SelectedNode IsNot Nothing Then
                Return True
            Else
                ' Without a focused tree and a selected node, properties are still available
                ' whenever a schedule row is selected.
                Return Not Me.SelectedRow Is Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Not part of ISupportsEditExtended; it checks whether the current grid row holds an EDI
    ''' field.
    ''' </summary>
    Public ReadOnly Property CanShowPictures() As Boolean
        Get
            Dim cfield As Jallavik.Framework.UI.RTF.DataGridViewGeneralCell
            Dim guidValue As Guid
            Dim row As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow
            Dim bRet As Boolean = False

            Try
                If Not Me.EnableControls Then
                    Return False
                End If

                If Me.SelectedRow IsNot Nothing AndAlso grdAR.CurrentRow IsNot Nothing Then


                    ' Always reads the first cell of the current row, whatever column is current.
                    cfield = CType(grdAR.Rows(grdAR.CurrentRow.Index).Cells(0), Jallavik.Framework.UI.RTF.DataGridViewGeneralCell)
                    If cfield.Tipo = "EDI" Then
                        'la colonna è di tipo RTFGuid e tipo di dati EDI
                        bRet = True
                    ElseIf String.IsNullOrEmpty(cfield.Tipo) Then
                        'la colonna è di fianco al descr del campo
                        guidValue = cfield.Guid
                        ' An untyped cell sits beside a field description, so the field's own Tipo
                        ' is looked up by the cell's Guid. Example: Tipo is empty, the Guid
                        ' matches a field row whose Tipo is "EDI", and the result is True.
                        row = CType(ConsumerDataSource, Datasets.cemfuDataSet).docFTVRSchedaARCampo.FindByGUID(guidValue)
                        If row IsNot Nothing AndAlso Not row.IsTipoNull AndAlso row.Tipo = "EDI" Then
                            bRet = True
                        End If
                    End If
                End If
            Catch ex As Exception
                'nelle colonne che non sono condiviso il campo cGridCellBase per la Field non è presente e 
                'quindi va in NullReference Exception
                bRet = False
            End Try


            Return bRet
        End Get
    End Property

    Public Overloads ReadOnly Property CanUndo() As Boolean Implements ISupportsEditExtended.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property RedoVisible() As Boolean Implements ISupportsEditExtended.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public Overloads ReadOnly Property UndoVisible() As Boolean Implements ISupportsEditExtended.UndoVisible
        Get
            Return False
        End Get
    End Property

    ' Set by Copy only once the clipboard holds the data, so Cut deletes nothing otherwise.
    Private bCopiaRiuscita As Boolean = False

    ''' <summary>
    ''' Copia gli oggetti identificati nella form come selezionati
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Copy() Implements ISupportsEditExtended.Copy
        ' Reset first, so a skipped or failed copy leaves it False and Cut stops.
        bCopiaRiuscita = False
        Try
            If Me.CanCopy Then

                Dim row As Datasets.cemfuDataSet.docFTVRSchedaARRow = Me.SelectedRow
                ' A deleted row's values cannot be read, so nothing is copied.
                If row Is Nothing OrElse row.RowState = DataRowState.Deleted Then
                    Return
                End If
                Dim data As New DataObject
                Dim ds As Datasets.cemfuDataSet

                ' A new empty dataset with the same schema. ImportRow copies rows into it, so the
                ' form's own dataset is left as it was.
                Dim dsTmp As New Datasets.cemfuDataSet

                ds = Me.ConsumerDataSource

                ' Each parent is imported before the rows that refer to it: the schedule row
                ' before its fields, and the image before the sign before the relation row.
                dsTmp.docFTVRSchedaAR.ImportRow(row)
                For Each rowField As Datasets.cemfuDataSet.docFTVRSchedaARCampoRow In row.GetdocFTVRSchedaARCampoRows()
                    dsTmp.docFTVRSchedaARCampo.ImportRow(rowField)

                    'Carico i dati del campo Cartello
                    For Each rowRel As Datasets.cemfuDataSet.relARCampoCartelloRow In rowField.GetrelARCampoCartelloRows

                        Dim rowNM As Datasets.cemfuDataSet.norCartelloRow = rowRel.norCartelloRow
                        If rowNM IsNot Nothing Then
                            'carico anche la immagine!
                            Dim rowCI As Datasets.cemfuDataSet.fraBLOBRow = rowNM.fraBLOBRow
                            If rowCI IsNot Nothing Then
                                ' The same sign or image can be linked from several fields;
                                ' priImportOnce keeps a second import of the same key from raising
                                ' a constraint error.
                                priImportOnce(dsTmp.fraBLOB, rowCI)
                            End If
                            priImportOnce(dsTmp.norCartello, rowNM)
                        End If
                        dsTmp.relARCampoCartello.ImportRow(rowRel)

                    Next


                    'Carico i dati del campo Normativa
                    For Each rowRel As Datasets.cemfuDataSet.relARCampoNormaRow In rowField.GetrelARCampoNormaRows

                        ' Norma and requisito links are copied without their target rows, unlike
                        ' cartello and pericolo.
                        dsTmp.relARCampoNorma.ImportRow(rowRel)

                    Next

                    'Carico i dati del campo Pericolo
                    For Each rowRel As Datasets.cemfuDataSet.relARCampoPericoloRow In rowField.GetrelARCampoPericoloRows

                        Dim rowNM As Datasets.cemfuDataSet.norPericoloRow = rowRel.norPericoloRow
                        If rowNM IsNot Nothing Then
                            priImportOnce(dsTmp.norPericolo, rowNM)
                        End If
                        dsTmp.relARCampoPericolo.ImportRow(rowRel)

                    Next

                    'Carico i dati del campo Requisito
                    For Each rowRel As Datasets.cemfuDataSet.relARCampoRequisitoRow In rowField.GetrelARCampoRequisitoRows

                        dsTmp.relARCampoRequisito.ImportRow(rowRel)

                    Next

                    ' Attachments are found with a filter on the source dataset rather than
                    ' through a relation. Example: a field GUID g gives the filter "
                    ' GUIDP_RTFField = 'g' ".
                    Dim rowsAllegato As Datasets.cemfuDataSet.relRTFAllegatoRow() = ds.relRTFAllegato.Select(String.Format(" GUIDP_RTFField = '{0}' ", rowField.GUID.ToString()))
                    If Not rowsAllegato Is Nothing AndAlso rowsAllegato.Length > 0 Then
                        For Each rowAllegato As Datasets.cemfuDataSet.relRTFAllegatoRow In rowsAllegato
                            dsTmp.relRTFAllegato.ImportRow(rowAllegato)
                        Next
                    End If

                Next

                ' Stored under CLIPFORMAT without automatic conversion; CanPaste looks for this
                ' same format.
                data.SetData(CLIPFORMAT, False, dsTmp)
                Clipboard.SetDataObject(data)
                bCopiaRiuscita = True
            End If
        Catch ex As Exception
            ' After a failure the exception is logged and bCopiaRiuscita stays False.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the table's primary key columns by name from the source row and skips the import if a
    ''' row with those values is already present. Example: a second sign with an already imported
    ''' key is skipped. A table without a primary key always imports.
    ''' </summary>
    Private Shared Sub priImportOnce(ByVal table As DataTable, ByVal row As DataRow)
        Dim keys As DataColumn() = table.PrimaryKey
        If keys.Length > 0 Then
            Dim values(keys.Length - 1) As Object
            For i As Integer = 0 To keys.Length - 1
                values(i) = row(keys(i).ColumnName)
            Next
            If table.Rows.Contains(values) Then Return
        End If
        table.ImportRow(row)
    End Sub


    ''' <summary>
    ''' Taglia gli oggetti identificati nella form come selezionati
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Cut() Implements ISupportsEditExtended.Cut
        If CanCut Then
            ' The confirmation message 14273 takes the row's CI, or the text GetString returns for
            ' the key "<senzanome>" when CI is null, then the node text and the form's CI.
            If Framework.App.BaseApp.Current.EventMan.Generate(14273, New String() { _
                If(Me.SelectedRow.IsCINull, Framework.App.BaseApp.GetString("<senzanome>"), Me.SelectedRow.CI), Me.TVStruttura.SelectedNode.Text, Me.CI}) Then
                If Framework.App.BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                    Dim del As Boolean = False
                    Me.Copy()
                    ' Nothing is deleted unless the copy reached the clipboard.
                    If Not bCopiaRiuscita Then Return
                    'commando DELETE
                    '1) sbianco la scheda
                    Using New clWaitCursor
                        del = Me.priDelSchedaAR(Me.SelectedRow)
                    End Using
                    ' On success only the pericolo view is refreshed; the tree is not reloaded
                    ' here, unlike in Delete. On failure Display shows the pending message.
                    If del Then
                        Me.priViewPericolo(SelectedPericolo)
                    Else
                        Framework.App.BaseApp.Current.EventMan.Display()
                    End If

                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Elimina gli oggetti identificati nella form come selezionati
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Delete() Implements ISupportsEditExtended.Delete
        If CanDelete Then
            ' With a selected card the card is removed after confirmation 15170; otherwise the
            ' selected node itself is removed after confirmation 15172.
            If Me.SelectedCard IsNot Nothing Then
                'Elimino scheda
                If Framework.App.BaseApp.Current.EventMan.Generate(15170, New String() {Me.TVStruttura.SelectedNode.Text, Me.CI}) Then
                    If Framework.App.BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                        Dim del As Boolean = False
                        'commando DELETE
                        '1) sbianco la scheda
                        Using New clWaitCursor
                            del = Me.priDelScheda(Me.SelectedCard)
                        End Using
                        If del Then
                            ' Only the selected node is reloaded before the pericolo view is
                            ' refreshed.
                            tvStruttura.ReloadTree(tvStruttura.SelectedNode)
                            Me.priViewPericolo(SelectedPericolo)
                        Else
                            Framework.App.BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            Else
                If Framework.App.BaseApp.Current.EventMan.Generate(15172, New String() {Me.TVStruttura.SelectedNode.Text, Me.CI}) Then
                    If Framework.App.BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                        Dim del As Boolean = False
                        'commando DELETE
                        '1) sbianco la scheda
                        Using New clWaitCursor
                            ' In this branch the selected node must be a NodeOrderedPericolo,
                            ' since it is converted with CType.
                            del = priDelPericolo(CType(tvStruttura.SelectedNode, NodeOrderedPericolo))
                        End Using
                        If del Then
                            ' After removing a pericolo the whole tree is reloaded, not just one
                            ' node.
                            tvStruttura.ReloadTree()
                        Else
                            Framework.App.BaseApp.Current.EventMan.Display()
                        End If
                    End If
                End If
            End If
        End If


    End Sub
End Class
