' Provides the editing side of the sign-document form. The constructor lays out the toolbars, adds
' a file-sharing status label, tags the numbering menu items and, at run time, binds the
' collection, format and state combos and builds the change-format and change-state submenus from
' the locale tables. Tree events keep SelectedNode and dicCheckedNodes current. The text boxes and
' combos write into SelectedNode, and the bulk menu actions read both. Every edit sets IsTreeModi.
' The ISupportsEdit members copy, paste and delete tree nodes through the form-level
' nNodoClipboard. Their Undo, Redo, SelectAll and ShowProperties flags all report False.
Partial Class frmDocCartello
    Inherits Core.WinManager.Forms.frmDoc
    Implements Framework.UI.Menu.ISupportsEdit

#Region " Init "
    Public Sub New()
        MyBase.New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Mono lays a tool strip text box out at its text box's preferred width, which is 0 while it is empty:
        ' the code and title boxes keep the widths of the window's layout
        For Each txt As ToolStripTextBox In New ToolStripTextBox() {Me.txtCodice, Me.txtTitolo}
            ' The minimum width is read from the form's own resources under the key "<box
            ' name>.Size", so txtCodice reads "txtCodice.Size"; a minimum height of 0 leaves the
            ' height unconstrained.
            txt.TextBox.MinimumSize = New Drawing.Size(CType(New System.ComponentModel.ComponentResourceManager(GetType(frmDocCartello)).GetObject(txt.Name & ".Size"), Drawing.Size).Width, 0)
        Next

        ' Aggiungere inizializzazioni dopo la chiamata InitializeComponent()
        Me.Controls.SetChildIndex(panMain, 0)
        Me.Controls.SetChildIndex(barMain, 1)
        Me.Controls.SetChildIndex(barMenu, 2)

        ' Ratio of title box to title bar width at construction: a 300 px box on a 600 px bar
        ' gives 0.5, since / is floating-point division and does not truncate.
        snPercentToolBar = txtTitolo.Width / barTitolo.Width

        ' FileSharing Toolbar
        barStatus.SuspendLayout()
        panFSInfo = New ToolStripStatusLabel
        With panFSInfo
            .BorderSides = ToolStripStatusLabelBorderSides.Left
            .BorderStyle = Border3DStyle.Etched
            .Image = My.Resources.FileSharings16
            .MergeAction = MergeAction.Insert
            ' When this status strip is merged into another one, the label is inserted at position
            ' 2 of the target strip.
            .MergeIndex = 2
            .Text = "File Sharing"
            .Name = "panFileSharing"
            .Visible = True
        End With
        barStatus.Items.Add(panFSInfo)
        barStatus.ResumeLayout(True)
        barStatus.PerformLayout()

        'Setta i tag al menu Numeri
        mnuNumeri123.Tag = Core.UI.enTipoNumerazione.Automatica
        mnuNumeriABCLower.Tag = Core.UI.enTipoNumerazione.AlfabetoMinuscolo
        mnuNumeriABCUpper.Tag = Core.UI.enTipoNumerazione.AlfabetoMaiuscolo
        mnuNumeriRomaLower.Tag = Core.UI.enTipoNumerazione.RomanoMinuscolo
        mnuNumeriRomaUpper.Tag = Core.UI.enTipoNumerazione.RomanoMaiuscolo

        ' Locale data, fonts and resources are touched only at run time, never while the designer
        ' hosts the form.
        If Not Framework.App.BaseApp.DesignMode Then
            'Setta font
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)

            sRaccoltaDefault = Framework.App.BaseApp.GetString("(predefinita)")

            ' DataBinding
            If Framework.App.BaseApp.Current.LocaleDataSet.Tables.Count > 0 Then
                'Image List
                comFormato.ImageList = Framework.UI.Icons.absIconManager.Current.CreateImageList("TipoNorCartello", Framework.UI.Icons.enIconState.IconOnly, Framework.UI.Icons.enIconSize.Size16x16, True)
                comStato.ImageList = Framework.UI.Icons.absIconManager.Current.CreateImageList("StatoNorCartello", Framework.UI.Icons.enIconState.IconStateOver, Framework.UI.Icons.enIconSize.Size16x16, True)
                ' The tree shares the format image list, so a node's icon index means the same
                ' image as the IconIndex column of TipoNorCartello.
                tvStruttura.ImageList = comFormato.ImageList

                ' Combo Raccolta
                Me.tableRiepilogoRaccolte = New DataTable("RiepilogoRaccolte")
                ' CI is the single non-null, unique primary-key column, so adding a collection
                ' code that is already in the table throws instead of making a duplicate entry.
                With Me.tableRiepilogoRaccolte
                    Dim nCol As DataColumn = .Columns.Add("CI", GetType(String))
                    nCol.AllowDBNull = False
                    nCol.Unique = True
                    .PrimaryKey = New DataColumn() {nCol}
                End With
                Me.bsRiepilogoRaccolte.DataSource = Me.tableRiepilogoRaccolte
                Me.bsRiepilogoRaccolte.DataMember = String.Empty
                Me.comRaccolta.DisplayMember = "CI"
                Me.comRaccolta.ValueMember = "CI"
                ' The combo both shows and returns CI, so SelectedItem is a DataRowView whose "CI"
                ' cell is the collection code read by the Move-to and Paste code.
                Me.comRaccolta.DataSource = Me.bsRiepilogoRaccolte

                ' Combo Tipo
                Me.bsLocaleStato.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
                Me.bsLocaleStato.DataMember = "TipoNorCartello"
                Me.comFormato.DisplayMember = "DS"
                Me.comFormato.DisplayIconMember = "IconIndex"
                Me.comFormato.ValueMember = "CI"
                ' Format combo: shows DS with the IconIndex image and returns CI as SelectedValue.
                Me.comFormato.DataSource = Me.bsLocaleStato

                Try
                    ' Each TipoNorCartello row becomes one submenu item with text DS, the image at
                    ' IconIndex, Tag CI and the name "<menu name>To<CI>" (CI "ABC" gives
                    ' mnuToolsChangeFormatoToABC); all items share one click handler, which reads
                    ' the code back from Tag.
                    For Each nRowStato As DataRow In Framework.App.BaseApp.Current.LocaleDataSet.Tables("TipoNorCartello").Rows
                        Dim sDS As String = nRowStato("DS").ToString
                        Dim sCI As String = nRowStato("CI").ToString
                        ' IconIndex converts from Object implicitly, so a DBNull or non-numeric
                        ' cell throws here and stops the constructor.
                        Dim nIndex As Integer = nRowStato("IconIndex")

                        Dim Item As New ToolStripMenuItem(sDS, comFormato.ImageList.Images(nIndex), AddressOf mnuToolsChangeFormatoToXXX_Click, Me.mnuToolsChangeFormato.Name & "To" & sCI)
                        Item.Tag = sCI
                        mnuToolsChangeFormato.DropDownItems.Add(Item)
                    Next
                Finally
                End Try

                ' Combo Stato
                Me.bsLocaleStato2.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
                Me.bsLocaleStato2.DataMember = "StatoNorCartello"
                Me.comStato.DisplayMember = "DS"
                Me.comStato.DisplayIconMember = "IconIndex"
                Me.comStato.ValueMember = "CI"
                Me.comStato.DataSource = Me.bsLocaleStato2

                Try
                    ' Same construction as the format submenu, over StatoNorCartello and the state
                    ' image list.
                    For Each nRowStato As DataRow In Framework.App.BaseApp.Current.LocaleDataSet.Tables("StatoNorCartello").Rows
                        Dim sDS As String = nRowStato("DS").ToString
                        Dim sCI As String = nRowStato("CI").ToString
                        Dim nIndex As Integer = nRowStato("IconIndex")

                        Dim Item As New ToolStripMenuItem(sDS, comStato.ImageList.Images(nIndex), AddressOf mnuToolsChangeStatoToXXX_Click, Me.mnuToolsChangeStato.Name & "To" & sCI)
                        Item.Tag = sCI
                        mnuToolsChangeStato.DropDownItems.Add(Item)
                    Next
                Finally
                End Try
            End If
        End If

        Me.diaOpen.Filter = Framework.App.BaseApp.Current.GetDialogFilter("PIC")
        Me.diaOpen.FilterIndex = 0
    End Sub

#End Region

#Region " AutoSize ToolBar "
    ''' <summary>
    ''' The three arrow buttons differ only in the two flags passed to SpostaNodo: up (False,
    ''' False), down (True, False), right (True, True).
    ''' </summary>
    Private Sub buTreeUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTreeUp.Click
        Me.SpostaNodo(False, False)
    End Sub

    Private Sub buTreeDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTreeDown.Click
        Me.SpostaNodo(True, False)
    End Sub

    Private Sub buTreeRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTreeRight.Click
        Me.SpostaNodo(True, True)
    End Sub
#End Region

#Region " mnu Struttura "

    ''' <summary>
    ''' The numbering submenu acts on SelectedNode alone, so it is enabled only while a node is
    ''' selected.
    ''' </summary>
    Private Sub buTreeTools_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buTreeTools.DropDownOpening
        If Me.SelectedNode IsNot Nothing Then
            mnuToolsTipoNumerazione.Enabled = True
        Else
            mnuToolsTipoNumerazione.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Applies one format to the checked nodes or, with none checked, to the selected node. The
    ''' code comes from the item's Tag and the label from its Text. Only a Yes to the confirmation
    ''' proceeds; if Generate returns False, the response stays No and nothing changes. The format
    ''' goes in the first argument of priMultiSetFormatoStatoRaccolta, with state and collection
    ''' left empty, and its return value picks the message. For example, 5 checked and 3 changed
    ''' gives 12902 with 3 and 5. With no checked nodes and only a selection, nNodesCount is 0.
    ''' </summary>
    Private Sub mnuToolsChangeFormatoToXXX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sCI As String = CType(CType(sender, ToolStripMenuItem).Tag, String)
        Dim sDS As String = CType(sender, ToolStripMenuItem).Text
        Dim nNodesCount As Integer = dicCheckedNodes.Keys.Count

        ' Without checked nodes or a selection there is nothing to change, so the pending event is
        ' shown and the method returns.
        If nNodesCount = 0 And (Me.SelectedNode Is Nothing) Then
            If Framework.App.BaseApp.Current.EventMan.Generate(12910) Then Framework.App.BaseApp.Current.EventMan.Display()
            Exit Sub
        End If

        Dim nResponse As Framework.Core.Log.enMsgBoxResult = Framework.Core.Log.enMsgBoxResult.No
        If Framework.App.BaseApp.Current.EventMan.Generate(12912, sDS) Then nResponse = Framework.App.BaseApp.Current.EventMan.Display
        If nResponse <> Framework.Core.Log.enMsgBoxResult.Yes Then Exit Sub

        ' An empty string in a slot means that property is not being set by this call.
        Dim nChangedCount As Integer = priMultiSetFormatoStatoRaccolta(sCI, String.Empty, String.Empty)

        If nChangedCount = 1 Then
            Framework.App.BaseApp.Current.EventMan.Generate(12901, sDS)
        ElseIf nChangedCount = 0 Then
            Framework.App.BaseApp.Current.EventMan.Generate(12917, sDS)
        Else
            Framework.App.BaseApp.Current.EventMan.Generate(12902, sDS, nChangedCount, nNodesCount)
        End If
        Framework.App.BaseApp.Current.EventMan.Display()
    End Sub

    ''' <summary>
    ''' Same flow as the format change, with its own confirmation (12913) and zero-change (12918)
    ''' events; the state code goes in the second argument.
    ''' </summary>
    Private Sub mnuToolsChangeStatoToXXX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sCI As String = CType(CType(sender, ToolStripMenuItem).Tag, String)
        Dim sDS As String = CType(sender, ToolStripMenuItem).Text
        Dim nNodesCount As Integer = dicCheckedNodes.Keys.Count

        If nNodesCount = 0 And (Me.SelectedNode Is Nothing) Then
            If Framework.App.BaseApp.Current.EventMan.Generate(12910) Then Framework.App.BaseApp.Current.EventMan.Display()
            Exit Sub
        End If

        Dim nResponse As Framework.Core.Log.enMsgBoxResult = Framework.Core.Log.enMsgBoxResult.No
        If Framework.App.BaseApp.Current.EventMan.Generate(12913, sDS) Then nResponse = Framework.App.BaseApp.Current.EventMan.Display
        If nResponse <> Framework.Core.Log.enMsgBoxResult.Yes Then Exit Sub

        Dim nChangedCount As Integer = priMultiSetFormatoStatoRaccolta(String.Empty, sCI, String.Empty)

        If nChangedCount = 1 Then
            Framework.App.BaseApp.Current.EventMan.Generate(12901, sDS)
        ElseIf nChangedCount = 0 Then
            Framework.App.BaseApp.Current.EventMan.Generate(12918, sDS)
        Else
            Framework.App.BaseApp.Current.EventMan.Generate(12902, sDS, nChangedCount, nNodesCount)
        End If
        Framework.App.BaseApp.Current.EventMan.Display()
    End Sub

    ''' <summary>
    ''' Disables the Move-to entry whose Tag equals the collection now shown, since moving there
    ''' would change nothing; items without a Tag keep their state.
    ''' </summary>
    Private Sub mnuToolsMoveTo_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsMoveTo.DropDownOpening
        If Me.comRaccolta.SelectedItem Is Nothing Then Exit Sub

        Dim value As Object = Me.comRaccolta.SelectedItem
        If value Is Nothing OrElse Not TypeOf value Is DataRowView Then Exit Sub

        Dim nRow As DataRow = CType(value, DataRowView).Row
        Dim sCI As String = If(nRow.IsNull("CI"), String.Empty, nRow("CI").ToString.Trim)
        If String.IsNullOrEmpty(sCI) Then Exit Sub

        For Each nMenuItem As ToolStripItem In mnuToolsMoveTo.DropDownItems
            If nMenuItem.Tag IsNot Nothing Then
                ' Tag is Object, so <> compares it with the string by late binding.
                nMenuItem.Enabled = nMenuItem.Tag <> sCI
            End If
        Next

    End Sub

    ''' <summary>
    ''' Moves the checked or selected nodes into another collection. An item without a Tag means
    ''' "new collection", which is created through AggiungiRaccolta after confirmation 12923; any
    ''' other item asks 12922 with its code. The combo then switches to the target with its change
    ''' handler detached, so the tree keeps its checked nodes until the move is done.
    ''' </summary>
    Private Sub mnuToolsMoveToXXXRaccolta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsMoveToNewRaccolta.Click
        Dim nNodesCount As Integer = dicCheckedNodes.Keys.Count

        If nNodesCount = 0 And (Me.SelectedNode Is Nothing) Then
            If Framework.App.BaseApp.Current.EventMan.Generate(12910) Then Framework.App.BaseApp.Current.EventMan.Display()
            Exit Sub
        End If

        Dim nMenuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim sCIRaccolta As String = If(nMenuItem.Tag Is Nothing, String.Empty, nMenuItem.Tag.ToString)
        Dim nResponse As Framework.Core.Log.enMsgBoxResult = Framework.Core.Log.enMsgBoxResult.No

        If String.IsNullOrEmpty(sCIRaccolta) Then
            If Framework.App.BaseApp.Current.EventMan.Generate(12923) Then nResponse = Framework.App.BaseApp.Current.EventMan.Display
        Else
            If Framework.App.BaseApp.Current.EventMan.Generate(12922, sCIRaccolta) Then nResponse = Framework.App.BaseApp.Current.EventMan.Display
        End If

        If nResponse <> Framework.Core.Log.enMsgBoxResult.Yes Then Exit Sub

        ' The list shows the target collection without reloading the tree, so the checked signs
        ' are still there to be moved; the tree is reloaded once they are.
        RemoveHandler comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged
        If String.IsNullOrEmpty(sCIRaccolta) Then
            'RAC: Vuoi creare un nuova raccolta? OK
            sCIRaccolta = Me.AggiungiRaccolta(False)
        Else
            ' Finds the position of the target code among the table rows and selects that position
            ' in the combo.
            Dim nIndex As Integer = 0
            For Each nRow As DataRow In Me.tableRiepilogoRaccolte.Rows
                ' verifica esistenza raccolta con stesso CI
                If Not nRow.IsNull("CI") AndAlso nRow("CI").ToString = sCIRaccolta Then
                    Exit For
                End If
                nIndex += 1
            Next
            Me.comRaccolta.SelectedIndex = nIndex
        End If
        AddHandler comRaccolta.SelectedIndexChanged, AddressOf comRaccolta_SelectedIndexChanged

        ' If no collection code was obtained, nothing is moved and no message is shown.
        If Not String.IsNullOrEmpty(sCIRaccolta) Then
            Dim nChangedCount As Integer = priMultiSetFormatoStatoRaccolta(String.Empty, String.Empty, sCIRaccolta)
            ' Called by hand once the nodes are moved, so the tree is saved and reloaded for the
            ' now-selected collection, as a normal combo change would do.
            comRaccolta_SelectedIndexChanged(comRaccolta, EventArgs.Empty)

            If nChangedCount = 1 Then
                Framework.App.BaseApp.Current.EventMan.Generate(12903, sCIRaccolta)
            ElseIf nChangedCount = 0 Then
                Framework.App.BaseApp.Current.EventMan.Generate(12928, sCIRaccolta)
            Else
                ' Argument order here is changed count, checked count, collection, unlike 12902,
                ' which puts the label first.
                Framework.App.BaseApp.Current.EventMan.Generate(12904, nChangedCount, nNodesCount, sCIRaccolta)
            End If
            Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Sets the selected node's numbering style from the item's Tag and shows the node's new
    ''' CompleteIndex in txtCodice. TextChanged is detached meanwhile so the refresh is not written
    ''' back into the node's CI by txt_TextChanged.
    ''' </summary>
    Private Sub mnuNumeri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumeri123.Click, mnuNumeriABCLower.Click, mnuNumeriABCUpper.Click, mnuNumeriRomaUpper.Click, mnuNumeriRomaLower.Click
        Dim oItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If sender Is oItem AndAlso Not Me.SelectedNode Is Nothing Then
            Me.SelectedNode.TipoNumerazione = CType(oItem.Tag, Core.UI.enTipoNumerazione)
            RemoveHandler txtCodice.TextChanged, AddressOf txt_TextChanged
            txtCodice.Text = Me.SelectedNode.CompleteIndex
            AddHandler txtCodice.TextChanged, AddressOf txt_TextChanged
            Me.IsTreeModi = True
        End If
    End Sub


#End Region

#Region " mnu Raccolta "
    ''' <summary>
    ''' Switching collection: priSetDS runs while the old tree still exists, then the checked set,
    ''' the tree and the selection are cleared, and priGetDS loads the new collection.
    ''' dicCheckedNodes must be emptied because it holds nodes of the discarded tree. Exceptions are
    ''' only logged, and the wait cursor is restored by the Using block either way.
    ''' </summary>
    Private Sub comRaccolta_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Using New Framework.UI.clWaitCursor
                Me.priSetDS()
                Me.dicCheckedNodes.Clear()
                Me.tvStruttura.Nodes.Clear()
                Me.SelectedNode = Nothing
                Me.priGetDS()
            End Using

        Catch ex As Exception
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " txtBox "
    Private Sub txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodice.KeyDown, txtTitolo.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Not Me.SelectedNode Is Nothing Then
            ' Enter goes to the next sibling or, after the last one, wraps to the first root node,
            ' not the first sibling; setting the tree's selection raises AfterSelect, which
            ' updates SelectedNode.
            Me.tvStruttura.SelectedNode = If(Me.SelectedNode.NextNode Is Nothing, Me.tvStruttura.Nodes(0), Me.SelectedNode.NextNode)
        End If
    End Sub

    ''' <summary>
    ''' Writes the code box into the node's CI and the title box into its Title. Code that sets
    ''' txtCodice itself detaches this handler first.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.SelectedNode Is Nothing Then
            If sender Is txtCodice Then
                Me.SelectedNode.CI = txtCodice.Text
            ElseIf sender Is txtTitolo Then
                Me.SelectedNode.Title = txtTitolo.Text
            End If
            Me.IsTreeModi = True
        End If
    End Sub

    Private Sub comFormato_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.SelectedNode Is Nothing Then
            Me.SelectedNode.GroupName = Me.comFormato.SelectedValue
            ' The icon is recomputed from the new group, and the selected image is set to match,
            ' so the icon does not change when the node is selected.
            Me.SelectedNode.ImageIndex = Me.SelectedNode.SuggestedIconIndex
            Me.SelectedNode.SelectedImageIndex = Me.SelectedNode.ImageIndex
            Me.IsTreeModi = True
        End If
    End Sub

    Private Sub comStato_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.SelectedNode Is Nothing Then
            Me.SelectedNode.Stato = comStato.SelectedValue
            ' A state of "HID" shows the node struck out in gray; a new strikeout font is made
            ' only when the node does not already have one. Any other state restores the tree font
            ' and normal text color.
            If Me.SelectedNode.Stato = "HID" Then
                If Me.SelectedNode.NodeFont Is Nothing OrElse Not Me.SelectedNode.NodeFont.Strikeout Then
                    Me.SelectedNode.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                End If
                Me.SelectedNode.ForeColor = System.Drawing.SystemColors.GrayText
            Else
                Me.SelectedNode.NodeFont = Me.tvStruttura.Font
                Me.SelectedNode.ForeColor = System.Drawing.SystemColors.ControlText
            End If
            Me.IsTreeModi = True
        End If
    End Sub

#End Region

#Region " Picture "
    Private Sub buPictureChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPictureChange.Click, picOggetto.DoubleClick, panPicture.DoubleClick
        ' Picture changes need editing enabled, a current sign and a selected node; when the
        ' resource call returns False, its pending event is shown.
        If Me.EnableControls AndAlso Not Me.SelectedCartello Is Nothing AndAlso Not Me.SelectedNode Is Nothing Then
            If Not Me.ResourceNew() Then Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other picture actions, saving has no guard here and leaves all checks to
    ''' ResourceSave.
    ''' </summary>
    Private Sub buPictureSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPictureSave.Click
        If Not Me.ResourceSave() Then Framework.App.BaseApp.Current.EventMan.Display()
    End Sub

    Private Sub buPictureDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buPictureDelete.Click
        ' Deleting also needs a current BLOB to remove.
        If Me.EnableControls AndAlso Not Me.SelectedCartello Is Nothing AndAlso Not Me.SelectedNode Is Nothing AndAlso Not Me.SelectedBLOB Is Nothing Then
            If Not Me.ResourceDelete() Then Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuPicturePreviewChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPicturePreviewChange.Click, picAnteprima.DoubleClick
        If Me.EnableControls AndAlso Not Me.SelectedCartello Is Nothing AndAlso Not Me.SelectedNode Is Nothing Then
            ' False asks ResourceNewPreview for a chosen preview; the default-preview menu passes
            ' True.
            If Not Me.ResourceNewPreview(False) Then Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub mnuPicturePreviewDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPicturePreviewDefault.Click
        If Me.EnableControls AndAlso Not Me.SelectedCartello Is Nothing AndAlso Not Me.SelectedNode Is Nothing Then
            If Not Me.ResourceNewPreview(True) Then Framework.App.BaseApp.Current.EventMan.Display()
        End If
    End Sub
#End Region

#Region " RTF Text Editor "
    Private rtfEditorNote As New Framework.UI.RTF.rtfEditor

    ''' <summary>
    ''' Copies the note editor's RTF into the sign's DS. When the plain text is empty, the RTF is
    ''' kept only if it holds a picture ("\pict"), so an image-only note is stored, while an empty
    ''' note sets DS to null. Otherwise the RTF is written only when it differs from the stored
    ''' value. A null DS counts as an empty string for that comparison.
    ''' </summary>
    Private Sub rtfEditorNote_RTFTextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.SelectedCartello Is Nothing AndAlso Me.EnableControls Then
            Dim sValue As String = If(Me.SelectedCartello.IsDSNull, String.Empty, Me.SelectedCartello.DS)

            If String.IsNullOrEmpty(Me.rtfEditorNote.Text) Then
                If Me.rtfEditorNote.Rtf.Contains("\pict") Then
                    If sValue <> Me.rtfEditorNote.Rtf Then Me.SelectedCartello.DS = Me.rtfEditorNote.Rtf
                ElseIf Not String.IsNullOrEmpty(sValue) Then
                    Me.SelectedCartello.SetDSNull()
                End If
            ElseIf sValue <> Me.rtfEditorNote.Rtf Then
                Me.SelectedCartello.DS = Me.rtfEditorNote.Rtf
            End If
        End If
    End Sub
#End Region

#Region " TreeView "
    ''' <summary>
    ''' Checked nodes keyed by GUID, so each node is counted once; its Count is the nNodesCount
    ''' reported by the bulk actions, and it is emptied whenever the collection changes.
    ''' </summary>
    Private dicCheckedNodes As New Generic.Dictionary(Of Guid, clNodoCartello)

    Private Sub tvStruttura_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStruttura.AfterCheck
        If e.Node IsNot Nothing AndAlso TypeOf e.Node Is clNodoCartello Then
            Dim nNodo As clNodoCartello = CType(e.Node, clNodoCartello)
            Dim gGUID As Guid = nNodo.GUID

            If nNodo.Checked Then
                ' The ContainsKey guards keep Add from throwing on a repeated check and Remove
                ' from acting on an absent key.
                If Not dicCheckedNodes.ContainsKey(gGUID) Then dicCheckedNodes.Add(gGUID, nNodo)
            Else
                If dicCheckedNodes.ContainsKey(gGUID) Then dicCheckedNodes.Remove(gGUID)
            End If
        End If
    End Sub

    Private Sub tvStruttura_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStruttura.AfterSelect
        ' Every selection change goes through SelectedNode, which the text boxes, combos and edit
        ' commands all read.
        SelectedNode = CType(e.Node, clNodoCartello)
    End Sub

    ''' <summary>
    ''' BeforeCheck runs before the node's Checked flag flips, so Not nNodo.Checked is the state it
    ''' is about to take; checking an unchecked parent sets each child to True, and the children's
    ''' own check events carry the change further down.
    ''' </summary>
    Private Sub tvStruttura_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvStruttura.BeforeCheck
        If e.Node IsNot Nothing AndAlso TypeOf e.Node Is clNodoCartello Then
            Dim nNodo As clNodoCartello = CType(e.Node, clNodoCartello)
            For Each nNodoSon As clNodoCartello In nNodo.Nodes
                nNodoSon.Checked = Not nNodo.Checked
            Next
        End If
    End Sub
#End Region

#Region " Tool Cartello "
    Private Sub frmTool_eOKClicked(ByVal sender As Object, ByVal e As frmToolAggiungi.eOKClickedEventArgs) Handles frmTool.eOKClicked
        ' The tool window's OK passes quantity, chapter, position and numbering style straight to
        ' AggiungiNodo.
        Me.AggiungiNodo(e.Qta, e.Capitolo, e.Posizione, e.TipoNumerazione)
    End Sub

    Private Sub frmTool_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles frmTool.FormClosing
        ' A close by the user only hides the tool window, so the same instance and its handlers
        ' are reused; any other close reason lets it close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            frmTool.Hide()
        End If
    End Sub
#End Region

#Region " File Sharing Credentials "
    ''' <summary>
    ''' Asks for credentials in a modal dialog. The password always starts blank, and the user name
    ''' is copied back only when it is not read-only. Anything but OK sets Cancel.
    ''' </summary>
    Private Sub FS_CredentialsRequired(ByVal sender As Object, ByVal e As Framework.UI.CredentialsRequiredEventArgs)
        Using nFrmLogin As New Framework.UI.frmGenericCredentials
        nFrmLogin.UserName = e.UserName
        nFrmLogin.UserNameReadOnly = e.UserNameReadOnly
        nFrmLogin.Password = String.Empty
        If nFrmLogin.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            If Not e.UserNameReadOnly Then e.UserName = nFrmLogin.UserName
            e.Password = nFrmLogin.Password
            e.Cancel = False
        Else
            e.Cancel = True
        End If
        End Using
    End Sub
#End Region

    Private Sub barTitolo_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles barTitolo.Resize
        Dim nSize As Size
        nSize.Height = txtTitolo.Height
        ' The title box takes what is left of the bar after the code label, code box, title label
        ' and 20 px: 600 − (50 + 100 + 40 + 20) gives 390.
        nSize.Width = barTitolo.Width - (labCodice.Width + txtCodice.Width + labTitolo.Width + 20)
        txtTitolo.Size = nSize
    End Sub

    Private Sub panMain_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles panMain.SplitterMoved
        If comRaccolta.Visible Then comRaccolta.Invalidate()
    End Sub

#Region " On Activate / Deactivate "
    Private cAutMin As Framework.Users.clAutorizzazioneUtente = Nothing
#End Region

#Region " Undo / Redo "
    ''' <summary>
    ''' Undo and Redo are hidden and never available, and their methods do nothing.
    ''' </summary>
    Public ReadOnly Property UndoVisible() As Boolean Implements Framework.UI.Menu.ISupportsEdit.UndoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanUndo
        Get
            Return False
        End Get
    End Property

    Public Sub Undo() Implements Framework.UI.Menu.ISupportsEdit.Undo
    End Sub

    Public ReadOnly Property RedoVisible() As Boolean Implements Framework.UI.Menu.ISupportsEdit.RedoVisible
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property CanRedo() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanRedo
        Get
            Return False
        End Get
    End Property

    Public Sub Redo() Implements Framework.UI.Menu.ISupportsEdit.Redo
    End Sub
#End Region

#Region " Cut / Copy / Paste / Delete / Select All / Show Properties "
    ''' <summary>
    ''' Cut is allowed exactly when Delete is, and runs Copy then Delete, so it passes through
    ''' Copy's authorization check and then Delete's checks and confirmation.
    ''' </summary>
    Public ReadOnly Property CanCut() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCut
        Get
            Return CanDelete
        End Get
    End Property

    Public Sub Cut() Implements Framework.UI.Menu.ISupportsEdit.Cut
        Copy()
        Delete()
    End Sub

    Public ReadOnly Property CanCopy() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanCopy
        Get
            ' Read left to right as (focused And node present) AndAlso not locked, so IsLocked is
            ' read only when a node exists.
            Return Me.tvStruttura.Focused And Me.SelectedNode IsNot Nothing AndAlso Not Me.SelectedNode.IsLocked
        End Get
    End Property

    ''' <summary>
    ''' Copies into the form's own nNodoClipboard, not the system clipboard. It proceeds only when
    ''' the user's authorization ID equals that of library entry 12975; otherwise an event keyed by
    ''' that ID is raised and shown.
    ''' </summary>
    Public Sub Copy() Implements Framework.UI.Menu.ISupportsEdit.Copy
        If Not Me.SelectedNode Is Nothing Then
            Dim cOwnerAut As Framework.Users.clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim cMinAut As Framework.Users.clAutorizzazioneUtente = Framework.Users.clUtente.LibreriaAutorizzazioni(12975)
            If cOwnerAut.ID <> cMinAut.ID Then
                Framework.App.BaseApp.Current.EventMan.Generate(cMinAut.ID, cMinAut, Framework.Users.clUtente.CurrentUser.ToString)
                Framework.App.BaseApp.Current.EventMan.Display()
            Else
                nNodoClipboard = Me.SelectedNode.DuplicateNode
            End If
        End If
    End Sub

    Public ReadOnly Property CanPaste() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanPaste
        Get
            If Me.EnableControls Then
                Return Me.tvStruttura.Focused And Not Me.nNodoClipboard Is Nothing
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Pastes under the selected node or, with no selection, as a root node, after the same
    ''' authorization check as Copy. Each paste builds a fresh DuplicateNode for the collection
    ''' shown in the combo (trimmed, or empty when there is none). The clipboard node itself is
    ''' never inserted, so it can be pasted again.
    ''' </summary>
    Public Sub Paste() Implements Framework.UI.Menu.ISupportsEdit.Paste
        If Not Me.nNodoClipboard Is Nothing Then
            Dim cOwnerAut As Framework.Users.clAutorizzazioneUtente = Me.AutorizzazioneUtente
            Dim cMinAut As Framework.Users.clAutorizzazioneUtente = Framework.Users.clUtente.LibreriaAutorizzazioni(12975)
            If cOwnerAut.ID <> cMinAut.ID Then
                Framework.App.BaseApp.Current.EventMan.Generate(cMinAut.ID, cMinAut, Framework.Users.clUtente.CurrentUser.ToString)
                Framework.App.BaseApp.Current.EventMan.Display()
            Else
                Dim sRaccoltaCI As String = String.Empty
                If Not Me.comRaccolta.SelectedItem Is Nothing Then
                    Dim value As Object = Me.comRaccolta.SelectedItem
                    If value IsNot Nothing AndAlso TypeOf value Is DataRowView Then
                        Dim nRaccoltaRow As DataRow = CType(value, DataRowView).Row
                        sRaccoltaCI = If(nRaccoltaRow.IsNull("CI"), String.Empty, nRaccoltaRow("CI").ToString.Trim)
                    End If
                End If
                If Me.SelectedNode IsNot Nothing Then
                    Me.SelectedNode.Nodes.Add(Me.nNodoClipboard.DuplicateNode(sRaccoltaCI))
                Else
                    Me.tvStruttura.Nodes.Add(Me.nNodoClipboard.DuplicateNode(sRaccoltaCI))
                End If
                Me.IsTreeModi = True
            End If
        End If
    End Sub

    Public ReadOnly Property CanSelectAll() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanSelectAll
        Get
            Return False
        End Get
    End Property

    Public Sub SelectAll() Implements Framework.UI.Menu.ISupportsEdit.SelectAll
    End Sub

    Public ReadOnly Property CanDelete() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanDelete
        Get
            If Me.EnableControls Then
                ' Besides focus and a selection, system (IsSYS) and locked nodes cannot be
                ' deleted.
                Return Me.tvStruttura.Focused And (Not Me.SelectedNode Is Nothing) AndAlso Not Me.SelectedNode.IsSYS AndAlso Not Me.SelectedNode.IsLocked
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Deletes the selected node after priDelCheck and a Yes to the confirmation. If priDelCheck
    ''' fails, its pending event is shown instead.
    ''' </summary>
    Public Sub Delete() Implements Framework.UI.Menu.ISupportsEdit.Delete

        If Me.SelectedNode Is Nothing Then Exit Sub
        If Not priDelCheck() Then
            Framework.App.BaseApp.Current.EventMan.Display()
            Exit Sub
        End If

        Dim nResponse As Framework.Core.Log.enMsgBoxResult = Framework.Core.Log.enMsgBoxResult.No
        Dim nEventID As Integer = 12970

        ' Removing the only root node uses a separate confirmation event.
        If Me.tvStruttura.Nodes.Count = 1 AndAlso Me.tvStruttura.Nodes(0) Is Me.SelectedNode Then nEventID = 12971
        If Framework.App.BaseApp.Current.EventMan.Generate(nEventID, Me.SelectedNode.Text) Then nResponse = Framework.App.BaseApp.Current.EventMan.Display
        If nResponse = Framework.Core.Log.enMsgBoxResult.Yes Then
            ' The node's data is removed while the node is still in the tree, and only then is the
            ' node itself removed.
            Me.priDelNodeDS(Me.SelectedNode)
            Me.SelectedNode.Remove()
            ' SelectedNode is re-read from the tree's own selection after the removal, so it does
            ' not keep the removed node.
            Me.SelectedNode = Me.tvStruttura.SelectedNode
            Me.IsTreeModi = True
        End If
    End Sub

    Public ReadOnly Property CanShowProperties() As Boolean Implements Framework.UI.Menu.ISupportsEdit.CanShowProperties
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Shows the selected node's text in a message box titled "Proprietà", though CanShowProperties
    ''' always returns False.
    ''' </summary>
    Public Sub ShowProperties() Implements Framework.UI.Menu.ISupportsEdit.ShowProperties
        MessageBox.Show(Me, Me.SelectedNode.Text, "Proprietà")
    End Sub

#End Region

End Class
