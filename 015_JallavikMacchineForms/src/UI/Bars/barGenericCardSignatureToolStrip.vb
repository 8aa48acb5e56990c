Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.Menu

Namespace UI.Bars

    Partial Public Class barGenericCardSignatureToolStrip
        Implements ISupportContextMenuClick

#Region "Shared fields"

        Protected sFirmaLabelTextFormat As String
        Protected sFirmaLabelTextNull As String
        Protected sDataLabelTextFormat As String
        Protected sDataLabelTextNull As String

#End Region


#Region " Implementazione ISupportContextMenuClick "

        Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand

            Dim boRes As Boolean = False

            If Not (Me.Events.Item("ExecuteUICommand") Is Nothing) Then

                Dim args As New ExecuteUICommandCancelEventArgs(sName, objValue)

                '' Gestione Esecuzione del comando 
                RaiseEvent ExecuteUICommand(sender, args)

                ' All subscribers share one args object, so the last Cancel written decides. With
                ' no subscriber the result is False, so a command that no host handles counts as
                ' refused.
                boRes = Not args.Cancel

            End If

            Return boRes

        End Function


        Protected Function OnExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs) As Boolean

            Dim boRes As Boolean = False

            ' The caller's args are passed through unchanged, so a Cancel set by the host is
            ' visible to the caller as well. Nothing for e returns False without raising.
            If Not (Me.Events.Item("ExecuteUICommand") Is Nothing) AndAlso Not (e Is Nothing) Then

                '' Gestione Esecuzione del comando
                RaiseEvent ExecuteUICommand(sender, e)

                boRes = Not e.Cancel

            End If

            Return boRes

        End Function

        Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand

            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))

                Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("ExecuteUICommand", value)
                Else
                    ' The delegate is stored in the component's EventHandlerList under the string
                    ' key "ExecuteUICommand". That list compares keys by reference, so every
                    ' lookup must use the same literal. Both branches combine the new handler into
                    ' the stored delegate.
                    Me.Events.Item("ExecuteUICommand") = CType([Delegate].Combine(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If

            End AddHandler

            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))

                Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("ExecuteUICommand", value)
                Else
                    ' When nothing is stored, RemoveHandler on the list simply finds no entry.
                    Me.Events.Item("ExecuteUICommand") = CType([Delegate].Remove(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If

            End RemoveHandler

            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)

                Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If

            End RaiseEvent

        End Event


#End Region


#Region "Shared Resources"

        Protected boReadOnly As Boolean
        Protected sStato As String
        Protected sStatoMenuLayout As String
        Protected imgStatoImage As Image

        Protected dtDataScheda As Date
        Protected sFirmaScheda As String
        Protected sMansioneScheda As String

#End Region


#Region " Proprietà "

#Region " Stato Navigazione e gestione "

        Public Property [ReadOnly]() As Boolean

            Get

                Return boReadOnly

            End Get

            Set(ByVal value As Boolean)

                ' The value only enables or disables the three buttons. The null checks let it run
                ' before InitializeMoreComponent has created them.
                Me.boReadOnly = value
                '' Stato Nodo
                If Not (Me.buNodeStatus Is Nothing) Then
                    Me.buNodeStatus.Enabled = Not (Me.boReadOnly)
                End If
                '' Data Scheda
                If Not (Me.buCardDate Is Nothing) Then
                    Me.buCardDate.Enabled = Not (Me.boReadOnly)
                End If
                '' Firma Scheda
                If Not (Me.buCardSign Is Nothing) Then
                    Me.buCardSign.Enabled = Not (Me.boReadOnly)
                End If

            End Set

        End Property

        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Stato() As String

            Get

                Return sStato

            End Get

            Set(ByVal value As String)

                Me.sStato = value
                '' Rimozione e Impostazione nuovo titolo
                If Not (Me.buNodeStatus Is Nothing) Then
                    Me.buNodeStatus.Text = Me.sStato
                    ' An empty or Nothing status hides the button. Layout is redone because the
                    ' bar's width changes.
                    Me.buNodeStatus.Visible = Not (String.IsNullOrEmpty(Me.sStato))
                    Me.PerformLayout()
                End If

            End Set

        End Property


        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property StatoMenuLayout() As String

            Get

                Return Me.sStatoMenuLayout

            End Get

            Set(ByVal value As String)

                If Me.sStatoMenuLayout <> value Then

                    Me.sStatoMenuLayout = value
                    '' Reimpostazione e rimozione del menù
                    If Not (Me.buNodeStatus Is Nothing) AndAlso Me.buNodeStatus.DropDownItems.Count > 0 Then

                        ' Clearing the menu makes command_DropDownOpening rebuild it from the new
                        ' layout on the next opening. An unchanged layout keeps the items already
                        ' built.
                        Me.buNodeStatus.DropDownItems.Clear()

                    End If

                End If

            End Set

        End Property


        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property StatoImage() As Image

            Get

                Return Me.imgStatoImage

            End Get

            Set(ByVal value As Image)

                ' The comparison is by reference, so assigning the same Image instance again does
                ' nothing.
                If (Me.imgStatoImage IsNot value) Then
                    '' Impostazione valore
                    Me.imgStatoImage = value
                    '' Rimozione e Impostazione nuova immagine di stato
                    If Not (Me.buNodeStatus Is Nothing) Then
                        Me.buNodeStatus.Image = Me.imgStatoImage
                        Me.PerformLayout()
                    End If

                End If

            End Set

        End Property


        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property DataScheda() As System.DateTime

            Get

                Return dtDataScheda

            End Get

            Set(ByVal value As DateTime)

                Me.dtDataScheda = value
                '' Rimozione e Impostazione nuovo titolo
                If Not (Me.buCardDate Is Nothing) Then
                    ' For Date, Nothing is DateTime.MinValue, so that value shows the empty label.
                    ' Any other date goes through the format, for example "Data: {0:dd/MM/yyyy}"
                    ' in design mode.
                    Me.buCardDate.Text = If(Me.dtDataScheda = Nothing,
                                            Me.sDataLabelTextNull,
                                            String.Format(Me.sDataLabelTextFormat, Me.dtDataScheda))
                End If

            End Set

        End Property


        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property FirmaScheda() As String

            Get

                Return Me.sFirmaScheda

            End Get

            Set(ByVal value As String)

                Me.sFirmaScheda = value
                '' Rimozione e Impostazione nuovo titolo
                If Not (Me.buCardSign Is Nothing) Then
                    ' An empty or Nothing signature shows the "no signature" label instead of the
                    ' formatted one.
                    Me.buCardSign.Text = If(String.IsNullOrEmpty(Me.sFirmaScheda),
                                            Me.sFirmaLabelTextNull,
                                            String.Format(Me.sFirmaLabelTextFormat, Me.sFirmaScheda))
                End If

            End Set

        End Property


        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property MansioneScheda() As String

            Get

                Return Me.sMansioneScheda

            End Get

            Set(ByVal value As String)

                ' The value is stored only. The bar never displays it; it is pushed into uCardSign
                ' each time the signature dropdown opens.
                Me.sMansioneScheda = value

            End Set

        End Property

#End Region

#End Region


#Region "Shared Events"

        Private Sub command_DropDownOpening(sender As Object, args As EventArgs)

            If Not (sender Is Nothing) AndAlso (TypeOf (sender) Is ToolStripDropDownItem) Then

                Dim selected As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)

                If (selected Is buNodeStatus) Then

                    ' The status menu is built lazily and only once. If CreateItems returns
                    ' nothing, the count stays zero and the next opening tries again.
                    If (selected.DropDownItems.Count = 0) Then

                        '' Creazione del menù di stato
                        Dim createItems() As ToolStripItem = Jallavik.Framework.UI.Menu.clContextMenuManager.CreateItems(Me.StatoMenuLayout, AddressOf command_Click)
                        If createItems IsNot Nothing AndAlso createItems.Length > 0 Then

                            '' AddRange non perde le caratteristiche di gestione del ClickOnce del mouse down
                            selected.DropDownItems.AddRange(createItems)

                        End If

                    End If

                ElseIf (selected Is buCardDate) Then

                    '' Per l'invalidazione dello stato, se l'utente apre il calendario non data non voglio
                    RemoveHandler calCardDate.DateSelected, AddressOf Me.calCardDate_DateSelected

                    '' Mi assicuro che la data scheda venga visualizzata controcorrente
                    buCardDate.DropDownDirection = ToolStripDropDownDirection.AboveLeft

                    '' Seleziono la data generale visualizzabile sul calendario
                    calCardDate.SelectionEnd = If(Me.DataScheda <> Nothing, Me.DataScheda, Now)

                    '' Gestione evento di selezione per la data della scheda
                    AddHandler calCardDate.DateSelected, AddressOf Me.calCardDate_DateSelected

                ElseIf (selected Is buCardSign) Then

                    ' Detach before reassigning Firma and Mansione, so any command the item raises
                    ' during the reset never reaches the host. Detaching first also means repeated
                    ' openings never leave two subscriptions.
                    RemoveHandler uCardSign.ExecuteUICommand, AddressOf Me.uCardSign_ExecuteUICommand

                    buCardSign.DropDownDirection = ToolStripDropDownDirection.AboveLeft

                    uCardSign.Firma = Me.FirmaScheda
                    uCardSign.Mansione = Me.MansioneScheda

                    AddHandler uCardSign.ExecuteUICommand, AddressOf Me.uCardSign_ExecuteUICommand

                End If

            End If

        End Sub


        Private Sub command_DropDownClosed(sender As Object, args As EventArgs)

            If Not (sender Is Nothing) AndAlso (TypeOf (sender) Is ToolStripDropDownButton) Then

                Dim selected As ToolStripDropDownButton = CType(sender, ToolStripDropDownButton)

                ' The handlers exist only while the dropdown is open. Each opening detaches and
                ' reattaches them once.
                If (selected Is buCardDate) Then

                    '' Per l'invalidazione dello stato, se l'utente apre il calendario non data non voglio
                    RemoveHandler calCardDate.DateSelected, AddressOf Me.calCardDate_DateSelected

                ElseIf (selected Is buCardSign) Then

                    RemoveHandler uCardSign.ExecuteUICommand, AddressOf Me.uCardSign_ExecuteUICommand

                End If

            End If

        End Sub


        Private Sub command_Click(sender As Object, args As EventArgs)

            If Not (sender Is Nothing) AndAlso (TypeOf (sender) Is ToolStripMenuItem) Then

                Dim selected As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
                Dim result As Boolean = OnExecuteUICommand(sender, selected.Name, selected.Tag)

                ' Only a command the host accepts changes the button. It shows the item's Tag
                ' text, or its Text when the Tag is Nothing, plus the item's image. The Stato and
                ' StatoImage fields keep their previous values.
                If (result) Then
                    '' Notifica del cambio avvenuto

                    buNodeStatus.Text = If(selected.Tag Is Nothing, selected.Text, selected.Tag.ToString)
                    buNodeStatus.Image = selected.Image

                End If

            End If

        End Sub


        Private Sub calCardDate_DateSelected(sender As Object, e As DateRangeEventArgs)

            ' The date is stored before the command is raised, so the host can read the new
            ' DataScheda. The result is ignored, so a cancel leaves the new date in place.
            Me.DataScheda = e.End
            OnExecuteUICommand(Me, "DataScheda", Me.DataScheda)

        End Sub


        Private Sub uCardSign_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)

            ' Arguments already marked Managed are not passed on. For the two known names, the
            ' value is copied from the item first so the host sees it. The same args object is
            ' forwarded, so a Cancel set by the host reaches the item.
            If Not (e.Managed) Then

                Select Case e.Name

                    Case "FirmaScheda"

                        Me.FirmaScheda = uCardSign.Firma

                        OnExecuteUICommand(sender, e)

                    Case "MansioneScheda"

                        Me.MansioneScheda = uCardSign.Mansione

                        OnExecuteUICommand(sender, e)

                    Case Else

                        OnExecuteUICommand(sender, e)

                End Select

            End If

        End Sub

#End Region


#Region "Costructor"
        Public Sub New(ParamArray items() As ToolStripItem)
            ' Items passed in go to the base ToolStrip. The bar's own items are then inserted at
            ' index 0, so they appear before the caller's items.
            MyBase.New(items)

            Me.InitializeMoreComponent()

        End Sub


        Public Sub New()
            MyBase.New()

            Me.InitializeMoreComponent()

        End Sub

#End Region

#Region "UI Manager"

        Private Sub InitializeMoreComponent()

            '' Messaggi generici dei controlli da dichiarare per la traduzione
            If Not (BaseApp.DesignMode) Then

                Me.sFirmaLabelTextFormat = BaseApp.GetString("Firma: {0}")
                Me.sFirmaLabelTextNull = BaseApp.GetString("Firma tecnico")
                ' The date format is built at run time. For example, the format dd/MM/yyyy gives
                ' "Data: {0:dd/MM/yyyy}". In design mode fixed literals are used instead of
                ' BaseApp lookups.
                Me.sDataLabelTextFormat = BaseApp.GetString("Data:") + " {0:" + BaseApp.Current.ThemeMan.ApplicationDateFormat + "}"
                Me.sDataLabelTextNull = BaseApp.GetString("Data scheda")

            Else
                Me.sFirmaLabelTextFormat = "Firma: {0}"
                Me.sFirmaLabelTextNull = "Firma tecnico"
                Me.sDataLabelTextFormat = "Data: {0:dd/MM/yyyy}"
                Me.sDataLabelTextNull = "Data scheda"

            End If


            '' Definizione delle risorse condivise
            Me.boReadOnly = False
            ' The fields are set before the items are created, because the items read their
            ' initial text, visibility and enabled state from these properties.
            Me.sStato = String.Empty
            Me.sStatoMenuLayout = String.Empty
            Me.imgStatoImage = Nothing
            Me.dtDataScheda = Nothing
            Me.sFirmaScheda = String.Empty
            Me.sMansioneScheda = String.Empty

            Me.SuspendLayout()

            '
            ' Stato
            '
            Me.buNodeStatus = New System.Windows.Forms.ToolStripDropDownButton
            Me.imgStatoImage = Global.Jallavik.Macchine.Forms.My.Resources.Resources.StatoZZZs24
            Me.buNodeStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buNodeStatus.Image = Me.imgStatoImage
            Me.buNodeStatus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.buNodeStatus.Name = "buNodeStatus"
            Me.buNodeStatus.Text = Me.Stato
            ' The status button starts hidden because Stato is empty until the host sets it.
            Me.buNodeStatus.Visible = Not String.IsNullOrEmpty(Me.Stato)
            ' Overflow Never keeps these buttons on the bar and out of the overflow menu.
            Me.buNodeStatus.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.buNodeStatus.Enabled = Not Me.ReadOnly

            AddHandler Me.buNodeStatus.DropDownOpening, AddressOf Me.command_DropDownOpening

            '
            ' Firma Scheda
            '
            Me.uCardSign = New ucTecnicoMansioneToolStripItem
            Me.uCardSign.BackColor = System.Drawing.Color.Transparent

            '' Definizione proprietà stato
            Me.uCardSign.Firma = Me.FirmaScheda
            Me.uCardSign.Mansione = Me.MansioneScheda
            Me.uCardSign.Name = "uCardSign"
            Me.uCardSign.Text = String.Empty

            Me.buCardSign = New System.Windows.Forms.ToolStripDropDownButton
            Me.buCardSign.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
            Me.buCardSign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uCardSign})
            Me.buCardSign.DropDownDirection = System.Windows.Forms.ToolStripDropDownDirection.AboveLeft
            Me.buCardSign.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buCardSign.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.buFirmas24
            Me.buCardSign.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.buCardSign.Name = "buCardSign"
            Me.buCardSign.Text = If(String.IsNullOrEmpty(Me.FirmaScheda),
                                    Me.sFirmaLabelTextNull,
                                    String.Format(Me.sFirmaLabelTextFormat, Me.FirmaScheda))
            Me.buCardSign.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.buCardSign.Enabled = Not Me.ReadOnly

            AddHandler Me.buCardSign.DropDownOpening, AddressOf Me.command_DropDownOpening
            AddHandler Me.buCardSign.DropDownClosed, AddressOf Me.command_DropDownClosed

            '
            ' DataScheda
            '
            Me.calCardDate = New ucMonthCalendarToolStripItem

            '' Definizione proprietà stato
            Me.calCardDate.Name = "calCardDate"
            Me.calCardDate.SelectionEnd = Me.DataScheda
            Me.calCardDate.Text = String.Empty

            Me.buCardDate = New System.Windows.Forms.ToolStripDropDownButton
            Me.buCardDate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
            Me.buCardDate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.calCardDate})
            Me.buCardDate.DropDownDirection = System.Windows.Forms.ToolStripDropDownDirection.AboveLeft
            Me.buCardDate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buCardDate.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.buDatas24
            Me.buCardDate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.buCardDate.Name = "buCardDate"
            Me.buCardDate.Text = If(Me.DataScheda = Nothing,
                                    Me.sDataLabelTextNull,
                                    String.Format(Me.sDataLabelTextFormat, Me.DataScheda))
            Me.buCardDate.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.buCardDate.Enabled = Not Me.ReadOnly

            AddHandler Me.buCardDate.DropDownOpening, AddressOf Me.command_DropDownOpening
            AddHandler Me.buCardDate.DropDownClosed, AddressOf Me.command_DropDownClosed

            '
            ' Barra degli strumenti
            '
            Me.ImageScalingSize = New System.Drawing.Size(24, 24)
            Me.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow

            '' Inserimento di tutti gli elementi di navigazione e consultazione.
            Me.Items.Insert(0, Me.buCardSign)
            Me.Items.Insert(0, Me.buCardDate)
            Me.Items.Insert(0, Me.buNodeStatus)

            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

#End Region

    End Class

End Namespace
