' Handles the events of a document form that edits a tree of clNodoFT nodes, a rich-text note for
' each node and its attached resources, and implements ISupportsEdit for clipboard-style
' operations on that tree. The eSync and eUpdate events add child tables to the data command.
' Menu, toolbar and helper-window events funnel into shared methods such as AggiungiNodo,
' SpostaNodo and the Resource* routines. The handlers share SelectedNode, which
' tvStruttura_AfterSelect keeps current, and the IsTreeModi flag, which the tree edits here set so
' the change is known to need saving. Before a report prints, the visible nodes become a record
' selection formula, and a delete-mode print first saves through UpdateItem. The helper windows
' frmTool and frmMod are created lazily, hidden rather than closed by the user, and asked to close
' when this form closes.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.ucDBTreeView
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.NetSpell.SpellChecker
Imports Jallavik.Macchine.Core.WinManager
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Datasets
Imports Jallavik.DataObjects.Library

Partial Public Class frmDocFascicoloTecnico
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

#Region "   Private Property"


#End Region

    ''' <summary>
    ''' Runs when the form's data is read: each name added to ChildTables asks the command to load
    ''' that related table along with the main record. ReportHeaderViewer is requested only here and
    ''' not in eUpdate, so it is loaded but not included when saving.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eSync
        '-------------------------------------------------------------------------------------------------------
        'Modifica le caratteristiche della query, aggiungendo la Macchina come dataset aggiuntivo e specificando quali campi devono essere estratti dal DB
        e.Command.ChildTables.Add("Macchina")
        e.Command.ChildTables.Add("docFTEsterno")
        e.Command.ChildTables.Add("fraBLOB")
        e.Command.ChildTables.Add("ReportHeaderViewer")
    End Sub

    ''' <summary>
    ''' Counterpart of eSync for saving: the same child tables except ReportHeaderViewer are
    ''' included, so Macchina, docFTEsterno and fraBLOB rows edited in the form are written together
    ''' with the main record.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_eUpdate(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles Me.eUpdate
        '-------------------------------------------------------------------------------------------------------
        'Modifica le caratteristiche della query, aggiungendo la Macchina come dataset aggiuntivo e specificando quali campi devono essere salvati nel DB
        e.Command.ChildTables.Add("Macchina")
        e.Command.ChildTables.Add("docFTEsterno")
        e.Command.ChildTables.Add("fraBLOB")
    End Sub

    ''' <summary>
    ''' Docks the editor to fill panEditor at runtime and hands it the application-wide spell
    ''' checker before building its menu.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-------------------------------------------------------------------------------------------------------
        'Inizializza l'editor rtf
        panEditor.Controls.Add(rtfEditorNote)
        rtfEditorNote.Dock = DockStyle.Fill
        rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
        rtfEditorNote.SetMenu()
    End Sub

    ''' <summary>
    ''' Claims a menu command only when no earlier handler has. Managed is set True up front and put
    ''' back to False for names this form does not know. res starts True, so an unrecognised command
    ''' ends with Cancel False. A recognised command whose method returns False shows EventMan's
    ''' messages and cancels the command.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_ExecuteUICommand(ByVal sender As Object, ByVal e As Framework.UI.Menu.ExecuteUICommandCancelEventArgs) Handles Me.ExecuteUICommand
        If Not e.Managed Then
            Dim res As Boolean = True
            e.Managed = True
            ' mnuResourceDS calls NoteNew with False, mnuResourceInsertRTF calls it with True, and
            ' mnuResourceReplace goes to NoteConvert.
            If e.Name = "mnuResourceDS" Then
                res = NoteNew(False)
            ElseIf e.Name = "mnuResourceInsertRTF" Then
                res = NoteNew(True)
            ElseIf e.Name = "mnuResourceReplace" Then
                res = NoteConvert()
            ElseIf e.Name.StartsWith("mnuAddResource") Then
                ' Any name beginning with mnuAddResource lands here. The args must be a
                ' CancelEventArgs(Of Object), and the text of its Value is what ResourceNew
                ' receives.
                res = ResourceNew(DirectCast(e, CancelEventArgs(Of Object)).Value.ToString())
            Else
                e.Managed = False
            End If
            If Not res Then
                BaseApp.Current.EventMan.Display()
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks each helper window to close, but only if it is currently showing, as this form closes.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------------------------------------------------------------------------------
        If frmTool IsNot Nothing AndAlso frmTool.Visible Then
            frmTool.Close()
        End If
        If frmMod IsNot Nothing AndAlso frmMod.Visible Then
            frmMod.Close()
        End If
    End Sub

    ''' <summary>
    ''' Detaches the report-preparation handler so ReportManager no longer calls into this form once
    ''' it has closed. The null check covers a form that has no ReportManager.
    ''' </summary>
    Private Sub frmDocFascicoloTecnico_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '-------------------------------------------------------------------------------------------------------
        If ReportManager IsNot Nothing Then
            RemoveHandler ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
        End If
    End Sub

    '------------------------------------------------------------------------------------------------
    'REPORT

    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As PrepareDataForReportCancelEventArgs)
        '-------------------------------------------------------------------------------------------------------
        If e.ReportLocalisation <> "it" And Not String.IsNullOrEmpty(e.ReportLocalisation) Then
            ' Applies to a localisation that is neither it nor empty. The report then gets the
            ' ReportZZZ table from the application's local report data source and the upper-cased
            ' locale, so en becomes EN. Without that table, or for it or an empty value,
            ' LocaleDestination is cleared so a value from an earlier print does not carry over.
            Dim ds As DataSet = CType(BaseApp.Current, App.CEMApp).LocalReportDataSource
            Dim dtZ As DataTable = If(ds.Tables.Contains("ReportZZZ"), ds.Tables("ReportZZZ"), Nothing)
            If dtZ IsNot Nothing Then
                ReportManager.ReportParameter("LocalisationTable") = dtZ
                ReportManager.ReportParameter("LocaleDestination") = e.ReportLocalisation.ToUpperInvariant()
            Else
                ReportManager.ReportParameter("LocaleDestination") = Nothing
            End If
        Else
            ReportManager.ReportParameter("LocaleDestination") = Nothing
        End If
        ' Report classes starting with docFTx01 skip node filtering entirely. Every other report
        ' is limited to the GUIDs of the visible tree nodes, and only this branch can lead to the
        ' delete-mode save below.
        If Not e.ReportClassName.StartsWith("docFTx01") Then
            'non scapola in diretto, ma controlla estensivamente tutti i nodi per contare i nodi visibili, così si evitano inutili doppioni
            Dim listaVisibiliNodi As New List(Of clNodoFT)(15)
            ' priVisibleNodes fills the list by walking the whole tree. The capacity of 15 is only
            ' an initial size and the list grows as needed.
            priVisibleNodes(listaVisibiliNodi, tvStruttura.Nodes)
            ' Suffixes in the class name narrow the set. .short drops nodes of group FT1 and FT2,
            ' .custom drops nodes with IsSistema set, and .cap keeps only nodes with IsCapitolo.
            ' For example, a name containing both .short and .cap keeps a chapter node of group
            ' CAP but drops a chapter node of group FT1.
            Dim IsShort As Boolean = e.ReportClassName.Contains(".short")
            Dim IsCustom As Boolean = e.ReportClassName.Contains(".custom")
            Dim IsCap As Boolean = e.ReportClassName.Contains(".cap")
            Dim rsql As Text.StringBuilder = Nothing
            For Each myNodoFT As clNodoFT In listaVisibiliNodi
                '----------------------------------------------------------------------------------------------------
                '-- Aggiunge una condizione ----------------------------------------------------------------------
                If Not IsShort OrElse Not (myNodoFT.GroupName = "FT1" Or myNodoFT.GroupName = "FT2") Then
                    If Not IsCustom OrElse myNodoFT.IsSistema = False Then
                        If Not IsCap OrElse myNodoFT.IsCapitolo = True Then
                            ' The builder is created on the first node that passes, so a null rsql
                            ' after the loop means no node passed; later nodes are joined with OR.
                            ' Two nodes g1 and g2 give " {FascicoloTecnico.GUID} = 'g1'  OR
                            ' {FascicoloTecnico.GUID} = 'g2' ".
                            If rsql Is Nothing Then
                                rsql = New Text.StringBuilder(1024)
                            Else
                                rsql.Append(" OR ")
                            End If
                            rsql.Append(" {FascicoloTecnico.GUID} = '")
                            rsql.Append(myNodoFT.GUID.ToString())
                            rsql.Append("' ")
                        End If
                    End If
                End If
            Next myNodoFT
            ' With no matching node, the report is cancelled only when EventMan.Generate accepts
            ' event 12431 for this title, and the message is shown with the report's configured
            ' button. If Generate returns False, the report is neither cancelled nor given a new
            ' formula.
            If rsql Is Nothing Then
                If BaseApp.Current.EventMan.Generate(12431, e.ReportTitle) Then
                    'Nessun dato da stampare o visualizzare.
                    e.Cancel = True
                    BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress)
                End If
            Else
                ' The formula replaces whatever RecordSelectionFormula ReportManager held from a
                ' previous print.
                ReportManager.RecordSelectionFormula = rsql.ToString()
            End If
            ' In delete mode, and only if filtering has not already cancelled, the user is asked
            ' to confirm. Choosing Cancel stops the print. Otherwise UpdateItem saves, and a
            ' failed save shows its messages and cancels, so the report runs only after a
            ' successful save. If Generate returns False, no question is asked and printing
            ' continues.
            If IsDel And Not e.Cancel Then
                If BaseApp.Current.EventMan.Generate(205, e.ReportTitle, CI) Then
                    'Questi dati saranno cancellati dalla banca dati
                    '     o comunque messi in archivio storico.

                    'Stampo l'elenco completo con tutti i dati (i record già cancellati vengono evidenziati da uno sfondo rosso).
                    'I dati cancellati in precedenza:
                    '- saranno eliminati definitivamente
                    '- oppure messi come storico e di questi dati ne verranno cancellati solo quelli contrassegnati come "da eliminare"
                    If BaseApp.Current.EventMan.Display(ReportManager.Parameters.ButtonToPress) = enMsgBoxResult.Cancel Then
                        e.Cancel = True
                        Exit Sub
                    Else
                        'Ok
                        Dim ok As Boolean = False
                        ' The wait cursor object is disposed when the Using block ends, including
                        ' when UpdateItem throws.
                        Using auto As New clWaitCursor
                            ok = UpdateItem()
                        End Using
                        If Not ok Then
                            BaseApp.Current.EventMan.Display()
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub command_DropDownOpening(ByVal sender As Object, ByVal args As EventArgs) Handles buNewResource.DropDownOpening
        '-------------------------------------------------------------------------------------------------------
        'Crea il menù
        If Not sender Is Nothing AndAlso TypeOf sender Is ToolStripDropDownItem Then
            Dim tb As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)
            ' The dropdown items are built once, on the first opening, from the menu key stored in
            ' the button's Tag. Later openings reuse the same items.
            If tb.DropDownItems.Count = 0 Then
                Dim arr As ToolStripItem() = clContextMenuManager.CreateItems(tb.Tag.ToString(), Nothing, Me)
                If Not arr Is Nothing AndAlso arr.Length > 0 Then
                    tb.DropDownItems.AddRange(arr)
                End If
            End If
            ' Only the visibility of mnuResourceReplace is recomputed on every opening. It shows
            ' when rowES exists and rowBLOB exists with a non-null DS.
            If tb.DropDownItems.ContainsKey("mnuResourceReplace") Then
                Dim enableReconvert As Boolean = Not rowES Is Nothing AndAlso Not rowBLOB Is Nothing AndAlso Not rowBLOB.IsDSNull()
                tb.DropDownItems("mnuResourceReplace").Visible = enableReconvert
            End If
        End If
    End Sub

    ''' <summary>
    ''' frmTool is created on first use and reused afterwards. Because its FormClosing handler hides
    ''' it on a user close, the same instance comes back when shown again; if it is already visible
    ''' it just gets focus.
    ''' </summary>
    Private Sub mnuNewAva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewAva.Click
        '-------------------------------------------------------------------------------------------------------
        'Mostra finestra di aggiunta di nuovi elementi
        If frmTool Is Nothing Then frmTool = New frmToolAggiungi()
        If Not frmTool.Visible Then
            frmTool.Show(Me)
        Else
            frmTool.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The six insert handlers all add a single node (count 1) through AggiungiNodo. The second
    ''' argument chooses a chapter (True) or a document (False), and the third chooses the position
    ''' relative to the selection.
    ''' </summary>
    Private Sub mnuNewCapitoloAfter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewCapitoloAfter.Click
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge dopo, un capitolo
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo)
    End Sub

    Private Sub mnuNewCapitoloInto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewCapitoloInto.Click
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge Dentro, un capitolo
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro)
    End Sub

    Private Sub mnuNewCapitoloBefore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewCapitoloBefore.Click
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge prima, un capitolo
        AggiungiNodo(1, True, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima)
    End Sub

    Private Sub mnuNewDocAfter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewDocAfter.Click
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge dopo, un doc
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dopo)
    End Sub

    Private Sub mnuNewDocInto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewDocInto.Click
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge Dentro, un doc
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Dentro)
    End Sub

    Private Sub mnuNewDocBefore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewDocBefore.Click
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge prima, un doc
        AggiungiNodo(1, False, frmToolAggiungi.eOKClickedEventArgs.enPosizione.Prima)
    End Sub

    ''' <summary>
    ''' frmMod is built with the form's factory and synchronised only when first created. Later
    ''' clicks show or focus the existing instance without calling Sync again.
    ''' </summary>
    Private Sub mnuToolsModello_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsModello.Click
        '-------------------------------------------------------------------------------------------------------
        If frmMod Is Nothing Then
            frmMod = New frmToolFT(factory)
            frmMod.Sync()
        End If
        If Not frmMod.Visible Then
            frmMod.Show(Me)
        Else
            frmMod.Focus()
        End If
    End Sub

#Region "   Navigazione"


    ''' <summary>
    ''' The four arrow buttons map onto SpostaNodo's two flags. The first flag is True for down and
    ''' right, and the second is True for left and right. So up is (False, False), left is (False,
    ''' True), down is (True, False) and right is (True, True).
    ''' </summary>
    Private Sub buTreeLeft_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buTreeLeft.Click
        '-------------------------------------------------------------------------------------------------------
        'Sposta nodo a sinistra
        SpostaNodo(False, True)
    End Sub

    Private Sub buTreeUp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buTreeUp.Click
        '-------------------------------------------------------------------------------------------------------
        'Sposta nodo in alto
        SpostaNodo(False, False)
    End Sub

    Private Sub buTreeDown_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buTreeDown.Click
        '-------------------------------------------------------------------------------------------------------
        'Sposta nodo in basso
        SpostaNodo(True, False)
    End Sub

    Private Sub buTreeRight_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buTreeRight.Click
        '-------------------------------------------------------------------------------------------------------
        'Sposta nodo a destra
        SpostaNodo(True, True)
    End Sub

    Private Sub buTreeTools_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles buTreeTools.DropDownOpening
        '-------------------------------------------------------------------------------------------------------
        'Abilita le voci del menu Tools , sulla base del item sotto il focus
        'AZIONE: ABILITAZIONE VOCE REQUISITO
        'Determina lo stato del menu requisito
        If Not SelectedNode Is Nothing Then
            ' Only nodes of group CAP or USR can switch between the two kinds, and the checked
            ' item shows the current group. For a node of group FT1, both items are disabled and
            ' unchecked.
            mnuToolsRequisitoFlag.Enabled = SelectedNode.GroupName = "CAP" Or SelectedNode.GroupName = "USR"
            mnuToolsCapitoloFlag.Enabled = mnuToolsRequisitoFlag.Enabled
            mnuToolsRequisitoFlag.Checked = SelectedNode.GroupName = "USR"
            mnuToolsCapitoloFlag.Checked = SelectedNode.GroupName = "CAP"
            'AZIONE: ABILITAZIONE VOCE NASCONDI
            mnuToolsHiddenFlag.Enabled = (Parameters.ObjectGUID <> Guid.Empty)
            mnuToolsHiddenFlag.Checked = SelectedNode.Stato = "HID"
        Else
            ' With nothing selected, all three items are disabled, but their Checked state is left
            ' as it was.
            mnuToolsRequisitoFlag.Enabled = False
            mnuToolsCapitoloFlag.Enabled = False
            mnuToolsHiddenFlag.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Switching sets the group, looks up the icon by key in the shared 16x16 library for both
    ''' normal and selected state, and marks the tree modified. IndexOfKey gives -1 when the key is
    ''' missing from the image list.
    ''' </summary>
    Private Sub mnuToolsCapitoloFlag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsCapitoloFlag.Click
        '-------------------------------------------------------------------------------------------------------
        'Da requisito a capitolo
        If Not SelectedNode Is Nothing Then
            SelectedNode.GroupName = "CAP"
            SelectedNode.ImageIndex = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTCAPZZZ")
            SelectedNode.SelectedImageIndex = SelectedNode.ImageIndex
            IsTreeModi = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of mnuToolsCapitoloFlag_Click, setting group USR and the FTZZZZZZ icon.
    ''' </summary>
    Private Sub mnuToolsRequisitoFlag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsRequisitoFlag.Click
        '-------------------------------------------------------------------------------------------------------
        'Da capitolo a requisito
        If Not SelectedNode Is Nothing Then
            SelectedNode.GroupName = "USR"
            SelectedNode.ImageIndex = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTZZZZZZ")
            SelectedNode.SelectedImageIndex = SelectedNode.ImageIndex
            IsTreeModi = True
        End If
    End Sub

    ''' <summary>
    ''' Toggles Stato between HID and CRE; un-hiding always sets CRE, whatever state the node had
    ''' before it was hidden. Hidden nodes are drawn struck through in grey text. Restoring puts
    ''' back the tree's own font and the normal text colour.
    ''' </summary>
    Private Sub mnuToolsHiddenFlag_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuToolsHiddenFlag.Click
        '-------------------------------------------------------------------------------------------------------
        'Flag Nascondi
        If Not SelectedNode Is Nothing Then
            If SelectedNode.Stato = "HID" Then
                SelectedNode.Stato = "CRE"
                SelectedNode.NodeFont = tvStruttura.Font
                SelectedNode.ForeColor = SystemColors.ControlText
            Else
                SelectedNode.Stato = "HID"
                SelectedNode.NodeFont = New Font(tvStruttura.Font, FontStyle.Strikeout)
                SelectedNode.ForeColor = SystemColors.GrayText
            End If
            IsTreeModi = True
        End If
    End Sub


#End Region


#Region "   Anagrafici"


    ''' <summary>
    ''' Enter in the code or title box moves the selection to the next sibling. When the current
    ''' node is the last at its level, it wraps to the first root node. Setting
    ''' tvStruttura.SelectedNode raises AfterSelect, which updates SelectedNode.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitolo.KeyDown, txtCodice.KeyDown
        '-------------------------------------------------------------------------------------------------------
        'Naviga nel treeview alla pressione di invio
        If e.KeyCode = Keys.Enter Then
            If Not SelectedNode Is Nothing Then
                tvStruttura.SelectedNode = If(SelectedNode.NextNode Is Nothing, tvStruttura.Nodes(0), SelectedNode.NextNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the edited text straight into the selected node, CI for txtCodice and Title for
    ''' txtTitolo, and marks the tree modified. With no selection, the change is not recorded
    ''' anywhere.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------------------------------
        'Seleziona un evento d'ora in poi verrà considerata la modifica da salvare
        If Not SelectedNode Is Nothing Then
            'Aggiorna il valore del tag
            If sender Is txtCodice Then
                SelectedNode.CI = txtCodice.Text
            ElseIf sender Is txtTitolo Then
                SelectedNode.Title = txtTitolo.Text
            End If
            IsTreeModi = True
        End If
    End Sub


#End Region


#Region "   Editor"


    ''' <summary>
    ''' Writes the editor content back into the current data row, but only while EnableControls is
    ''' true. rowBLOB takes priority, so when both rows exist rowES is left untouched. Each branch
    ''' compares with the stored value first and assigns only on a difference, so an unchanged
    ''' editor leaves the row alone.
    ''' </summary>
    Private Sub rtfEditorNote_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '-------------------------------------------------------------------------------------------------------
        ' seleziona un evento d'ora in poi verrà considerata la modifica da salvare
        If Not EnableControls Then Exit Sub

        'Verifica legame ES / BLOB
        If rowBLOB IsNot Nothing Then
            '-----------------------------------------------------------------------------------------------
            'Caso classico, lavora sulla colonna DS della tabella BLOB
            Dim otxt As String = If(rowBLOB.IsDSNull, String.Empty, rowBLOB.DS)
            ' Empty plain text does not always mean an empty note. RTF holding only pictures has
            ' no Text but contains \pict, so that RTF is kept. Otherwise empty content sets DS to
            ' null instead of storing an empty RTF document, and does nothing if DS was already
            ' null or empty.
            If String.IsNullOrEmpty(rtfEditorNote.Text) Then
                If rtfEditorNote.Rtf.Contains("\pict") Then
                    'Quando si apre il documento sono presenti soltanto immagini
                    If otxt <> rtfEditorNote.Rtf Then
                        rowBLOB.DS = rtfEditorNote.Rtf
                    End If
                ElseIf Not String.IsNullOrEmpty(otxt) Then
                    rowBLOB.SetDSNull()
                End If
            ElseIf otxt <> rtfEditorNote.Rtf Then
                rowBLOB.DS = rtfEditorNote.Rtf
            End If
        ElseIf rowES IsNot Nothing Then
            '-----------------------------------------------------------------------------------------------
            'Caso virtuale, lavora sulla colonna PercorsoRisorsa della tabella docFTEsterno
            Dim otxt As String = If(rowES.IsPercorsoRisorsaNull, String.Empty, rowES.PercorsoRisorsa)
            ' Without a BLOB row, the RTF goes into PercorsoRisorsa of the docFTEsterno row.
            ' Unlike the BLOB branch, empty content is stored as RTF rather than as null.
            If otxt <> rtfEditorNote.Rtf Then
                rowES.PercorsoRisorsa = rtfEditorNote.Rtf
            End If
        End If
    End Sub


#End Region
#Region "   Risorse"


    ''' <summary>
    ''' ResourceOpen takes a read-only flag and an open-with flag. Read-only open is (True, False),
    ''' editable open is (False, False), and the system open-with choice is (False, True).
    ''' </summary>
    Private Sub mnuOpenRO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenRO.Click
        '-------------------------------------------------------------------------------------------------------
        'Apre l'immagine associata al node corrente o se non esiste dà la possibilità di aggiungerla
        ResourceOpen(True, False)
    End Sub

    Private Sub mnuOpenRW_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenRW.Click
        '-------------------------------------------------------------------------------------------------------
        'Apre l'immagine associata al node corrente o se non esiste dà la possibilità di aggiungerla
        ResourceOpen(False, False)
    End Sub

    ''' <summary>
    ''' Both this menu item and buOpenOriginal run OpenOriginal. On a False result, EventMan.Display
    ''' shows the pending messages.
    ''' </summary>
    Private Sub mnuOpenOriRO_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenOriRO.Click
        '-------------------------------------------------------------------------------------------------------
        'Apre l'immagine originale associata ad un riferimento esterno
        If Not OpenOriginal() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuOpenWith_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenWith.Click
        '-------------------------------------------------------------------------------------------------------
        'Apre le propietà di sistema per andare a scegliere a che cosa associare il
        'tipo di dati in oggetto
        ResourceOpen(False, True)
    End Sub

    ''' <summary>
    ''' Prints through ResourceExecute with the printto verb, and shows EventMan's messages when it
    ''' returns False.
    ''' </summary>
    Private Sub mnuResPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuResPrint.Click
        '-------------------------------------------------------------------------------------------------------
        'Stampa la risorsa selezionata
        If Not ResourceExecute(True, "printto") Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buOpenOriginal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buOpenOriginal.Click
        '-------------------------------------------------------------------------------------------------------
        'Apre l'immagine originale associata ad un riferimento esterno
        If Not OpenOriginal() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' buSaveResource and buDownload do the same thing: they save the resource to an external file
    ''' through ResourceSave.
    ''' </summary>
    Private Sub buSaveResource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buSaveResource.Click
        '-------------------------------------------------------------------------------------------------------
        'Salva il contenuto della risorsa su file esterno
        If Not ResourceSave() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buDownload.Click
        '-------------------------------------------------------------------------------------------------------
        'Salva il contenuto della risorsa su file esterno
        If Not ResourceSave() Then
            BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub buDeleteResource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles buDeleteResource.Click
        '-------------------------------------------------------------------------------------------------------
        'Cancella la risorsa
        ResourceDel()
    End Sub

#End Region
#Region "   Pannello anteprima"


    ''' <summary>
    ''' The default link calls priPreviewEdit with True. The choose link calls it with no argument,
    ''' leaving the parameter at its default.
    ''' </summary>
    Private Sub labAnteprimaDefault_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labAnteprimaDefault.LinkClicked
        '-------------------------------------------------------------------------------------------------------
        'Mostra preview report capitolo corrente
        priPreviewEdit(True)
    End Sub

    Private Sub labAnteprimaScegli_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labAnteprimaScegli.LinkClicked
        '-------------------------------------------------------------------------------------------------------
        'Mostra elenco preview report
        priPreviewEdit()
    End Sub


#End Region
#Region "   Gestione Tree Control"


    ''' <summary>
    ''' Keeps SelectedNode in step with the tree, since every other handler reads the selection
    ''' through SelectedNode. The cast assumes each node in tvStruttura is a clNodoFT.
    ''' </summary>
    Private Sub tvStruttura_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStruttura.AfterSelect
        '-------------------------------------------------------------------------------------------------------
        SelectedNode = CType(e.Node, clNodoFT)
    End Sub


#End Region



    ''' <summary>
    ''' Forwards the quantity, kind and position chosen in frmTool to AggiungiNodo, the same method
    ''' the single-node menu items call with a count of 1.
    ''' </summary>
    Private Sub frmTool_eOKClicked(ByVal sender As Object, ByVal e As frmToolAggiungi.eOKClickedEventArgs) Handles frmTool.eOKClicked
        '-------------------------------------------------------------------------------------------------------
        'gestione dell'aggiunta di nuovi elementi
        'Determina la posizione dell'aggiunta (il nodo corrente diventa:
        ' - up il nodo al di sopra del quale si vanno a posizionare gli elementi aggiunti (cioè sibling)
        ' - down il nodo al di sotto del quale vengono posizionati gli elementi aggiunti (padre)
        'In pratica in un caso gli elementi sono immessi in coda al nodo padre (down)
        ' nel caso di posizione up l'elemento va inserito prima del nodo corrente all'interno del nodo padre
        AggiungiNodo(e.Qta, e.Capitolo, e.Posizione)
    End Sub
    ''' <summary>
    ''' A user close only hides frmTool, so the instance survives for the next mnuNewAva_Click. Any
    ''' other close reason lets it close normally.
    ''' </summary>
    Private Sub frmTool_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles frmTool.FormClosing
        '-------------------------------------------------------------------------------------------------------
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True : frmTool.Hide()
        End If
    End Sub


    Private Sub frmMod_eOKClicked(ByVal sender As Object, ByVal e As frmToolFT.eOKClickedCancelEventArgs) Handles frmMod.eOKClicked
        '-------------------------------------------------------------------------------------------------------
        'Aggiunge il nodo selezionato nella frmMod alla SelectedNode
        If e.Nodo IsNot Nothing Then
            ' With no selection, the position is ignored and the copy is appended at root level.
            If SelectedNode IsNot Nothing Then
                Dim nPar As clNodoFT
                Select Case e.Posizione
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Dentro
                        'lo inserisce sotto il nodo selezionato
                        SelectedNode.Nodes.Add(e.Nodo.DuplicateNode())
                    ' Dopo inserts at the selection's index plus one in its parent's collection,
                    ' or in the root collection for a top-level node. With the selection at index
                    ' 2, the copy lands at 3.
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Dopo
                        'lo inserisce nel suo livello, dopo il nodo selezionato
                        nPar = SelectedNode.Parent
                        If nPar Is Nothing Then
                            tvStruttura.Nodes.Insert(SelectedNode.Index + 1, e.Nodo.DuplicateNode())
                        Else
                            nPar.Nodes.Insert(SelectedNode.Index + 1, e.Nodo.DuplicateNode())
                        End If
                    ' Prima inserts at the selection's own index, which pushes the selection down
                    ' by one. With the selection at index 2, the copy takes index 2 and the
                    ' selection moves to 3.
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Prima
                        'lo inserisce nel suo livello, prima del nodo selezionato
                        nPar = SelectedNode.Parent
                        If nPar Is Nothing Then
                            tvStruttura.Nodes.Insert(SelectedNode.Index, e.Nodo.DuplicateNode())
                        Else
                            nPar.Nodes.Insert(SelectedNode.Index, e.Nodo.DuplicateNode())
                        End If
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.InFondo
                        'lo inserisce a livello root, in fondo all'albero dei nodi
                        tvStruttura.Nodes.Add(e.Nodo.DuplicateNode())
                End Select
                IsTreeModi = True
            Else
                'lo inserisce a livello root in fondo, come ultimo nodo dell'albero dei nodi
                tvStruttura.Nodes.Add(e.Nodo.DuplicateNode())
                IsTreeModi = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same hide-instead-of-close rule as frmTool, keeping the already synchronised frmMod instance
    ''' for reuse.
    ''' </summary>
    Private Sub frmMod_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles frmMod.FormClosing
        '-------------------------------------------------------------------------------------------------------
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True : frmMod.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Answers a credentials request with a modal dialog owned by this form. The user name is
    ''' prefilled and locked when the request says so, and the password always starts empty. Only OK
    ''' writes values back, and the user name is returned only when it was editable. Any other
    ''' result cancels the request.
    ''' </summary>
    Private Sub FS_CredentialsRequired(ByVal sender As Object, ByVal e As CredentialsRequiredEventArgs)
        '-------------------------------------------------------------------------------------------------------
        Using auth As New frmGenericCredentials
            auth.UserName = e.UserName
            auth.UserNameReadOnly = e.UserNameReadOnly
            auth.Password = String.Empty
            If auth.ShowDialog(Me) = DialogResult.OK Then
                If Not e.UserNameReadOnly Then e.UserName = auth.UserName
                e.Password = auth.Password
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        End Using
    End Sub

    Private Sub barTitolo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles barTitolo.Resize
        '-------------------------------------------------------------------------------------------------------
        'Ridimensionamento automatico textbox titoli
        Dim mySize As Size
        mySize.Height = txtTitolo.Height
        ' Gives the title box all the width left in barTitolo after the code label, code box,
        ' title label and a 20-pixel margin, keeping its height. For example, a 600-pixel bar with
        ' widths 50, 100 and 50 leaves 600 - (200 + 20) = 380.
        mySize.Width = barTitolo.Width - (labCodice.Width + txtCodice.Width + labTitolo.Width + 20)
        txtTitolo.Size = mySize
    End Sub


#Region "Undo / Redo / Cut / Copy / Paste / SelectAll / Delete / ShowProperties"

    ''' <summary>
    ''' Undo and redo are not offered: their visibility and availability properties return False,
    ''' and the methods do nothing.
    ''' </summary>
    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible
        Get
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

    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut
        Get
            Return CanDelete
        End Get
    End Property

    ''' <summary>
    ''' Cut is allowed exactly when Delete is, and runs Copy then Delete. Delete asks for
    ''' confirmation, so a declined delete still leaves the node copied.
    ''' </summary>
    Public Sub Cut() Implements ISupportsEdit.Cut
        Copy()
        Delete()
    End Sub

    ''' <summary>
    ''' Copying requires tree focus, a selection, EnableControls, and a node that is neither
    ''' IsSistema nor IsLocked. CanDelete applies the same test.
    ''' </summary>
    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy
        Get
            Return tvStruttura.Focused And SelectedNode IsNot Nothing AndAlso EnableControls AndAlso
                SelectedNode.IsSistema = False AndAlso SelectedNode.IsLocked = False
        End Get
    End Property

    ''' <summary>
    ''' The clipboard holds what DuplicateNode returns, not the selected node itself.
    ''' </summary>
    Public Sub Copy() Implements ISupportsEdit.Copy
        '-------------------------------------------------------------------------------------------------------
        If SelectedNode IsNot Nothing Then
            nNodoClipboard = SelectedNode.DuplicateNode
        End If
    End Sub

    ''' <summary>
    ''' Paste needs only tree focus and a clipboard node. Unlike Copy, it does not check
    ''' EnableControls or the target node's locked or system state.
    ''' </summary>
    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste
        Get
            Return tvStruttura.Focused And nNodoClipboard IsNot Nothing
        End Get
    End Property

    Public Sub Paste() Implements ISupportsEdit.Paste
        '-------------------------------------------------------------------------------------------------------
        If nNodoClipboard IsNot Nothing Then
            ' With a selection, the clipboard node becomes its last child. Without one, it is
            ' appended at root level.
            If SelectedNode IsNot Nothing Then
                'Incolla sotto al nodo corrente
                SelectedNode.Nodes.Add(nNodoClipboard)
            Else
                'Incolla come nuovo nodo padre
                tvStruttura.Nodes.Add(nNodoClipboard)
            End If
            ' The pasted node now belongs to the tree, and a TreeNode already in a tree cannot be
            ' added again. So the clipboard is refilled with a duplicate of it, and repeated
            ' pastes each insert a new node.
            nNodoClipboard = nNodoClipboard.DuplicateNode
            IsTreeModi = True
        End If
    End Sub

    ''' <summary>
    ''' Select all is not supported: CanSelectAll is False and SelectAll does nothing.
    ''' </summary>
    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
    End Sub

    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete
        Get
            Return tvStruttura.Focused And SelectedNode IsNot Nothing AndAlso EnableControls AndAlso
                SelectedNode.IsSistema = False AndAlso SelectedNode.IsLocked = False
        End Get
    End Property

    Public Sub Delete() Implements ISupportsEdit.Delete
        '-------------------------------------------------------------------------------------------------------
        If Not SelectedNode Is Nothing AndAlso Not SelectedNode.IsLocked Then
            'Chiede se cancellare
            Dim res As enMsgBoxResult = enMsgBoxResult.No
            ' Deletion is confirmed through EventMan event 12370 with the node text. res starts at
            ' No, so nothing is deleted when Generate returns False or the user answers anything
            ' but Yes.
            If BaseApp.Current.EventMan.Generate(12370, SelectedNode.Text) Then
                res = BaseApp.Current.EventMan.Display()
            End If
            If res = enMsgBoxResult.Yes Then
                ' priDelNodeDS receives the node while it is still in the tree. Only after that
                ' does Remove detach it.
                priDelNodeDS(SelectedNode)
                SelectedNode.Remove()
                ' After removal, SelectedNode is reloaded from whatever the tree now selects, or
                ' set to Nothing when no node is selected.
                SelectedNode = CType(If(tvStruttura.SelectedNode Is Nothing, Nothing, tvStruttura.SelectedNode), clNodoFT)
                IsTreeModi = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Properties is not advertised, because CanShowProperties is False. ShowProperties only
    ''' displays the selected node's text in a message box.
    ''' </summary>
    Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        MessageBox.Show(Me, SelectedNode.Text, "Proprietà")
    End Sub

#End Region

End Class
