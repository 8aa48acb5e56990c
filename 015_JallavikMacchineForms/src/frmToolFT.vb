''' <summary>
''' Lets the user pick a collection from a toolbar combo box and shows that collection's
''' technical-file structure as a tree. It then reports the chosen node and an insert position to
''' listeners through eOKClicked. The constructor builds the toolbar and binds the combo to the
''' Raccolta table of dsCEM. Sync fills dsCEM through the data-object factory and pushes the combo's
''' current row into SelectedCollection, and setting that property rebuilds the tree from the
''' collection's FascicoloTecnico rows. Selecting a node enables OK, and OK raises one event per
''' target node, with the position taken from comDove.
''' </summary>
Public Class frmToolFT

#Region " Private fields "

    ''' <summary>
    ''' Factory passed to the constructor; Sync uses it to create the data object that fills dsCEM.
    ''' </summary>
    Private cFactory As Jallavik.DataObjects.Library.DataObjectFactory
    ''' <summary>
    ''' Shared dataset: its Raccolta table feeds the collection combo and its FascicoloTecnico table
    ''' feeds the tree.
    ''' </summary>
    Private dsCEM As New Datasets.cemfuDataSet
    ''' <summary>
    ''' Combo box hosted in the toolbar and found by name in priInitializeCommands; it stays Nothing
    ''' if no matching item was created, and Sync checks for that before reading it.
    ''' </summary>
    Private comCollection As Framework.UI.ComboBoxes.ucComboBox
    Private bsRiepilogoRaccolte As BindingSource
    ''' <summary>
    ''' Backing field of SelectedCollection; the setter compares it by reference so that assigning
    ''' the same row does not rebuild the tree.
    ''' </summary>
    Private rowSelectedCollection As Datasets.cemfuDataSet.RaccoltaRow

#End Region

#Region " Custom events "

    ''' <summary>
    ''' Event data for eOKClicked: the node to act on and where, relative to it, the action should
    ''' go.
    ''' </summary>
    Public Class eOKClickedCancelEventArgs
        Inherits ComponentModel.CancelEventArgs

        ''' <summary>
        ''' Members 0 to 2 match the comDove indices read in OnOKClicked; InFondo is used for any
        ''' other index.
        ''' </summary>
        Enum enPosizione
            Prima
            Dentro
            Dopo
            InFondo
        End Enum

#Region " Private fields "

        Private nNodo As Core.UI.Tree.clNodoFT
        Private iPos As enPosizione

#End Region

#Region " Public properties "

        Public ReadOnly Property Nodo As Core.UI.Tree.clNodoFT
            Get
                Return nNodo
            End Get
        End Property

        Public ReadOnly Property Posizione As enPosizione
            Get
                Return iPos
            End Get
        End Property

#End Region

#Region " Constructors "

        Public Sub New(ByVal nnodoRef As Core.UI.Tree.clNodoFT, _
                       ByVal iposRef As enPosizione)
            MyBase.New()
            nNodo = nnodoRef
            iPos = iposRef
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Handlers are kept in the component's Events list under the string key "eOKClicked" rather
    ''' than in a delegate field, so all three accessors must use that same key.
    ''' </summary>
    Public Custom Event eOKClicked As EventHandler(Of eOKClickedCancelEventArgs)
        AddHandler(ByVal value As EventHandler(Of eOKClickedCancelEventArgs))
            Dim handler As EventHandler(Of eOKClickedCancelEventArgs) = CType(Me.Events("eOKClicked"), EventHandler(Of eOKClickedCancelEventArgs))

            If handler Is Nothing Then
                Me.Events.AddHandler("eOKClicked", value)
            Else
                ' Delegate.Combine returns a new delegate, so the stored entry is replaced rather
                ' than changed in place.
                Me.Events("eOKClicked") = CType([Delegate].Combine(handler, value), EventHandler(Of eOKClickedCancelEventArgs))
            End If
        End AddHandler

        RemoveHandler(ByVal value As EventHandler(Of eOKClickedCancelEventArgs))
            Dim handler As EventHandler(Of eOKClickedCancelEventArgs) = CType(Me.Events("eOKClicked"), EventHandler(Of eOKClickedCancelEventArgs))

            If handler Is Nothing Then
                Me.Events.RemoveHandler("eOKClicked", value)
            Else
                ' When the last handler is removed, Delegate.Remove returns Nothing and that is
                ' stored, which the RaiseEvent accessor treats as no handlers.
                Me.Events("eOKClicked") = CType([Delegate].Remove(handler, value), EventHandler(Of eOKClickedCancelEventArgs))
            End If
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As eOKClickedCancelEventArgs)
            Dim handler As EventHandler(Of eOKClickedCancelEventArgs) = CType(Me.Events("eOKClicked"), EventHandler(Of eOKClickedCancelEventArgs))

            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Accentra il comportamento derivante dal click sul pulsante Ok.
    ''' </summary>
    Protected Overridable Sub OnOKClicked()
        ' Stays Nothing when no clNodoFT is selected, and then no event is raised.
        Dim nenum As IEnumerable = Nothing

        If Me.tvStruttura.SelectedNode IsNot Nothing AndAlso _
           TypeOf Me.tvStruttura.SelectedNode Is Core.UI.Tree.clNodoFT Then
            Dim nn As Core.UI.Tree.clNodoFT = Me.tvStruttura.SelectedNode

            ' A non-system node is the single target; a system node stands for its direct
            ' children. For example, a system node with three children, one of them itself a
            ' system node, raises two events.
            If Not nn.IsSistema Then
                nenum = New Core.UI.Tree.clNodoFT() {nn}
            Else
                ' Only direct children are taken; the loop below casts each one to clNodoFT, which
                ' holds for trees built by priGetDS because it adds only clNodoFT nodes.
                nenum = nn.Nodes
            End If
        End If

        If nenum IsNot Nothing Then
            For Each tnn As Core.UI.Tree.clNodoFT In nenum
                If Not tnn.IsSistema Then
                    ' The same comDove choice applies to every target node.
                    Dim pos As Integer = Me.comDove.SelectedIndex

                    Select Case pos
                        Case 0
                            Dim ciS As New eOKClickedCancelEventArgs(tnn, eOKClickedCancelEventArgs.enPosizione.Prima)
                            RaiseEvent eOKClicked(Me, ciS)
                        Case 1
                            Dim ciIN As New eOKClickedCancelEventArgs(tnn, eOKClickedCancelEventArgs.enPosizione.Dentro)
                            RaiseEvent eOKClicked(Me, ciIN)
                        Case 2
                            Dim ciD As New eOKClickedCancelEventArgs(tnn, eOKClickedCancelEventArgs.enPosizione.Dopo)
                            RaiseEvent eOKClicked(Me, ciD)
                        ' Covers index 3 and also -1, so a cleared comDove selection still
                        ' produces InFondo.
                        Case Else
                            Dim ciF As New eOKClickedCancelEventArgs(tnn, eOKClickedCancelEventArgs.enPosizione.InFondo)
                            RaiseEvent eOKClicked(Me, ciF)
                    End Select
                End If
            Next
        End If
    End Sub

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Raccolta selezionata.
    ''' </summary>
    <ComponentModel.Browsable(False), _
    ComponentModel.Localizable(False), _
    ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedCollection() As Datasets.cemfuDataSet.RaccoltaRow
        Get
            Return rowSelectedCollection
        End Get
        Protected Set(ByVal value As Datasets.cemfuDataSet.RaccoltaRow)
            ' Nothing clears the tree and disables OK, since there is no collection to show.
            If value Is Nothing Then
                rowSelectedCollection = Nothing

                If Not Framework.App.BaseApp.DesignMode Then
                    Me.tvStruttura.Nodes.Clear()
                    Me.buOK.Enabled = False
                End If
            ElseIf Not value Is rowSelectedCollection Then
                rowSelectedCollection = value

                If Not Framework.App.BaseApp.DesignMode Then
                    Using New Framework.UI.clWaitCursor
                        ' The tree must be cleared here because priGetDS only appends nodes.
                        Me.tvStruttura.Nodes.Clear()
                        Call Me.priGetDS()
                    End Using
                    ' OK stays disabled until the user selects a node in the new tree, which
                    ' tvStruttura_AfterSelect handles.
                    Me.buOK.Enabled = False
                End If
            End If
        End Set
    End Property

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Prende e mette in sync la lista delle raccolte disponibili.
    ''' </summary>
    Public Sub Sync()
        Dim cCmd As Jallavik.DataObjects.Library.DataObjectCommand

        With cFactory
            With DirectCast(.Create(Of DataSet)("FascicoloTecnico"), Jallavik.DataObjects.Library.Interfaces.IDataObject(Of DataSet))
                ' The command names the tables it loads: FascicoloTecnico for the tree, Raccolta
                ' for the combo, and Statistiche.
                cCmd = New Jallavik.DataObjects.Library.DataObjectCommand("SyncFascicoloTecnicoRaccolta", _
                                                                 Guid.Empty, _
                                                                 {"FascicoloTecnico", "Raccolta", "Statistiche"})
                With cCmd.LoadParameters(String.Empty)
                    ' Locale falls back to "IT" when no localisation is set; otherwise it is the
                    ' localisation upper-cased, so "en" becomes "EN".
                    .Configuration("Locale") = If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), _
                                                  "IT", _
                                                  Framework.App.BaseApp.Localisation.ToUpperInvariant)
                End With

                ' The command is disposed whether or not Fill throws; an exception still leaves
                ' Sync before the combo is read.
                Try
                    Call .Fill(dsCEM, cCmd)
                Finally
                    Call cCmd.Dispose()
                End Try
            End With
            
            cCmd = Nothing
        End With

        ' The combo's current row is pushed into SelectedCollection only when the combo exists and
        ' its selected item is a DataRowView of the bound Raccolta table.
        If Me.comCollection IsNot Nothing AndAlso _
           Me.comCollection.SelectedItem IsNot Nothing AndAlso _
           TypeOf Me.comCollection.SelectedItem Is System.Data.DataRowView Then
            ' Removing before adding keeps exactly one subscription however often Sync runs; this
            ' is where the combo's SelectedIndexChanged handler gets wired.
            RemoveHandler Me.comCollection.SelectedIndexChanged, AddressOf comCollection_SelectedIndexChanged
            Me.SelectedCollection = DirectCast(DirectCast(Me.comCollection.SelectedItem, DataRowView).Row, Datasets.cemfuDataSet.RaccoltaRow)
            AddHandler Me.comCollection.SelectedIndexChanged, AddressOf comCollection_SelectedIndexChanged
        End If
    End Sub

#End Region

#Region " Private methods "

    Private Function priFilterRows(ByVal table As Datasets.cemfuDataSet.FascicoloTecnicoDataTable) As Datasets.cemfuDataSet.FascicoloTecnicoRow()
        ' Filter expression for DataTable.Select, with the collection GUID formatted inside single
        ' quotes.
        Dim csel As String = " GUIDP_Raccolta = '{0}' "

        If Me.SelectedCollection Is Nothing Then
            csel = String.Format(csel, Guid.Empty)
        Else
            csel = String.Format(csel, Me.SelectedCollection.GUID)
        End If

        ' Rows come back sorted by NodoSX, then NodoDX; priGetDS relies on this order to nest
        ' nodes with its stack.
        Return table.Select(csel, _
                            " NodoSX ASC, NodoDX ASC ")
    End Function

    ''' <summary>
    ''' Elabora i dati e li predispone per la "navigazione univoca" dell'ucDBTreeView.
    ''' </summary>
    Private Sub priGetDS()

        Try
            Me.tvStruttura.SuspendLayout()
            ' Stack of open ancestors: its top is the most recent node that could still contain
            ' the next row.
            Dim stk As New Stack(Of Core.UI.Tree.clNodoFT)
            Dim ndr As Core.UI.Tree.clNodoFT = Nothing
            Dim bdone As Boolean = False

            For Each r As Datasets.cemfuDataSet.FascicoloTecnicoRow In Me.priFilterRows(Me.dsCEM.FascicoloTecnico)
                'Cerca e giustifica tutti i nodi del treeview.
                ndr = New Core.UI.Tree.clNodoFT

                ndr.Name = r.GUID.ToString
                ndr.GUID = r.GUID
                ndr.Value = r.GUID
                ' Nullable columns are copied only when set, so clNodoFT keeps its own values
                ' otherwise; Stato is the exception and is set to an empty string.
                If Not r.IsTipoNull Then ndr.GroupName = r.Tipo
                If Not r.IsCINull Then ndr.CI = r.CI
                If Not r.IsDSNull Then ndr.DS = r.DS
                If Not r.IsNodoDXNull Then ndr.NodoDX = r.NodoDX
                If Not r.IsNodoSXNull Then ndr.NodoSX = r.NodoSX
                If Not r.IsTitoloNull Then ndr.Title = Me.priFixDBTitolo(r)
                If Not r.IsStatoNull Then
                    ndr.Stato = r.Stato
                Else
                    ndr.Stato = String.Empty
                End If
                ' The icon is chosen per row by the icon manager, and the same index is used when
                ' the node is selected.
                ndr.ImageIndex = Framework.UI.Icons.absIconManager.Current.GetIconIndexFromLibraryForRow(r)
                ndr.SelectedImageIndex = ndr.ImageIndex

                bdone = False
                ' A node goes inside the top of the stack when its NodoDX does not exceed the
                ' top's NodoDX; otherwise the top is popped and the test repeats. Example: root
                ' 1..10, A 2..5, A1 3..4, B 6..9. A (5 ≤ 10) goes under root and A1 (4 ≤ 5) under
                ' A. For B, 9 > 4 pops A1, 9 > 5 pops A, and 9 ≤ 10 puts B under root.
                Do
                    ' An empty stack means the row lies inside no earlier node, so it becomes a
                    ' top-level node.
                    If stk.Count = 0 Then
                        Me.tvStruttura.Nodes.Add(ndr)
                        stk.Push(ndr)
                        bdone = True
                    Else
                        Dim p As Core.UI.Tree.clNodoFT = stk.Peek

                        If ndr.NodoDX > p.NodoDX Then
                            stk.Pop()
                        Else
                            p.Nodes.Add(ndr)
                            stk.Push(ndr)
                            bdone = True
                        End If
                    End If

                Loop While Not bdone
            Next

        Catch ex As Exception
            ' An exception stops the loop and is logged; nodes already added stay in the tree.
            Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' Runs even after a failure, so whatever was built is shown fully expanded.
            Me.tvStruttura.ExpandAll()
            Me.tvStruttura.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Predispone il titolo per essere visualizzato al livello del treeview.
    ''' </summary>
    Private Function priFixDBTitolo(ByVal row As Datasets.cemfuDataSet.FascicoloTecnicoRow) As String
        Dim csReturn As String

        ' Only rows without a machine GUID get the renamed standard titles; rows tied to a machine
        ' keep their title as stored.
        If row.IsGUIDP_MacchinaNull Then
            'Aggiornamento rinomenclatura Norme.
            If row.Titolo = "UNI EN 982" Then
                ' The new title is written into the dataset row itself, not only into the returned
                ' string.
                row.Titolo = "UNI EN ISO 4413"
            ElseIf row.Titolo = "UNI EN 983" Then
                row.Titolo = "UNI EN ISO 4414"
            End If

            csReturn = row.Titolo
        Else
            csReturn = row.Titolo
        End If

        Return csReturn
    End Function

    Private Sub buOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buOK.Click
        Me.OnOKClicked()
    End Sub

    ''' <summary>
    ''' Not bound with Handles; Sync attaches it. An empty selection clears the tree, a DataRowView
    ''' selects its RaccoltaRow, and any other item type leaves the selection unchanged.
    ''' </summary>
    Private Sub comCollection_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        If Me.comCollection.SelectedItem Is Nothing Then
            Me.SelectedCollection = Nothing
        ElseIf TypeOf Me.comCollection.SelectedItem Is DataRowView Then
            'Setta anche la aggiornata selezionata della raccolta.
            Me.SelectedCollection = DirectCast(DirectCast(Me.comCollection.SelectedItem, DataRowView).Row, Datasets.cemfuDataSet.RaccoltaRow)
        End If
    End Sub

    ''' <summary>
    ''' OK is enabled for any selected node, including a system node whose children are all system
    ''' nodes, for which OK raises no event.
    ''' </summary>
    Private Sub tvStruttura_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvStruttura.AfterSelect
        If Me.tvStruttura.SelectedNode IsNot Nothing Then
            Me.buOK.Enabled = True
        Else
            Me.buOK.Enabled = False
        End If
    End Sub

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Standard constructor.
    ''' </summary>
    Public Sub New(ByRef cFactoryNEW As Jallavik.DataObjects.Library.DataObjectFactory)
        cFactory = cFactoryNEW

        InitializeComponent()
        ' Puts the tree at the front of the z-order and barCollection at the back; WinForms lays
        ' out docked controls starting from the back, so this order decides how the bars and tree
        ' share the form.
        Me.Controls.SetChildIndex(Me.tvStruttura, 0)
        Me.Controls.SetChildIndex(Me.barAdd, 1)
        Me.Controls.SetChildIndex(Me.barCollection, 2)

        If Not Framework.App.BaseApp.DesignMode Then
            Framework.App.BaseApp.FixDefaultFont(Me.Controls)
            Me.tvStruttura.ImageList = Framework.UI.Icons.absIconManager.Current.Library(Framework.UI.Icons.enIconSize.Size16x16)

            ' Builds the toolbar and binds the collection combo; comDove then defaults to index 1,
            ' the Dentro position.
            Call Me.priInitializeCommands()
            'Scelta di default.
            Me.comDove.SelectedIndex = 1
        End If
    End Sub

#End Region

    Private Sub priInitializeCommands()

        Try
            ' Items come from the context-menu manager under the "RACCOLTA.BAR" key; Nothing or an
            ' empty array leaves barCollection without items.
            Dim listToolBtn() As ToolStripItem = Jallavik.Framework.UI.Menu.clContextMenuManager.CreateItems("RACCOLTA.BAR")
            Dim itemCollection As ToolStripControlHost = Nothing

            'Gestione delle collection: COMBOBOX nelle BARRE commmand.
            If listToolBtn IsNot Nothing AndAlso _
               listToolBtn.Length > 0 Then
                For Each tsi As ToolStripItem In listToolBtn
                    ' The combo is recognised as a control-host item whose name ends in
                    ' "comCollection"; if several match, the last one wins.
                    If tsi.Name.EndsWith("comCollection") AndAlso _
                       TypeOf tsi Is ToolStripControlHost Then
                        itemCollection = DirectCast(tsi, ToolStripControlHost)

                        If TypeOf itemCollection.Control Is Jallavik.Framework.UI.ComboBoxes.ucComboBox Then
                            Me.comCollection = itemCollection.Control

                            ' The BindingSource points at the Raccolta table of dsCEM, so rows
                            ' loaded later by Sync appear in the combo.
                            Me.bsRiepilogoRaccolte = New BindingSource
                            Me.bsRiepilogoRaccolte.DataSource = Me.dsCEM
                            Me.bsRiepilogoRaccolte.DataMember = "Raccolta"

                            ' DropDownList limits the user to existing collections; each one shows
                            ' its Titolo and has its GUID as its value.
                            Me.comCollection.DropDownStyle = ComboBoxStyle.DropDownList
                            Me.comCollection.DisplayIconMember = String.Empty
                            Me.comCollection.ImageList = Nothing
                            Me.comCollection.DisplayMember = "Titolo"
                            Me.comCollection.ValueMember = "GUID"
                            Me.comCollection.DataSource = bsRiepilogoRaccolte
                        End If
                    End If
                Next

                Me.barCollection.ImageScalingSize = Jallavik.Framework.UI.Menu.clContextMenuManager.DefaultImageScalingSize(Framework.App.BaseApp.Current.ThemeMan.PreferredImageSize(Framework.UI.EasyRender.ApplicationUIElement.Bar))
                ' All created items, including the hosted combo, go onto barCollection after its
                ' image scaling is set from the theme's preferred bar size.
                Me.barCollection.Items.AddRange(listToolBtn)
            End If

        Catch ex As Exception
            ' Any failure while building the toolbar is logged, and the form opens without those
            ' items.
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

End Class
