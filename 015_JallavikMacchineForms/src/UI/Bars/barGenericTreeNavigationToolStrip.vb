' Builds a navigation toolstrip made of a Previous button, a status drop-down, a code/title item
' and a Next button. Clicks on these are turned into named commands raised through a custom
' ExecuteUICommand event, whose delegate is kept in the component's Events list. The status
' drop-down is filled lazily from StatoMenuLayout the first time it opens. A status menu command
' that no subscriber cancels becomes the new Stato and StatoImage. Each property keeps a backing
' field and pushes its value into the matching child item when that item exists, so values set
' before or after InitializeMoreComponent stay consistent.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu

Namespace UI.Bars

    ''' <summary>
    '''   Barra degli strumenti generica per la navigazione albero predisposta per gli elementi contestuali
    ''' </summary>
    ''' <remarks>
    '''   La classe è generica pertanto oltre al titolo corrente incorpora i barre strumenti dedicate 
    '''   alla visibilita dello stato e l'esecuzione dei comandi di cambio stato.
    ''' </remarks>
    Partial Public Class barGenericTreeNavigationToolStrip
        Implements ISupportContextMenuClick

#Region " Implementazione ISupportContextMenuClick "

        ''' <summary>
        ''' Returns True only when at least one subscriber exists and none set Cancel on the shared
        ''' args. With no subscriber it returns False, so command_Click then leaves the status
        ''' unchanged.
        ''' </summary>
        Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand

            Dim boRes As Boolean = False

            If Not (Me.Events.Item("ExecuteUICommand") Is Nothing) Then

                Dim args As New ExecuteUICommandCancelEventArgs(sName, objValue)

                '' Gestione Esecuzione del comando 
                RaiseEvent ExecuteUICommand(sender, args)

                boRes = Not args.Cancel

            End If

            Return boRes

        End Function


        ''' <summary>
        ''' The delegate is stored in Me.Events under the string key "ExecuteUICommand".
        ''' OnExecuteUICommand tests that same key to decide whether anyone listens, so the key must
        ''' match in all places.
        ''' </summary>
        Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand

            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))

                Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("ExecuteUICommand", value)
                Else
                    ' Later subscribers are chained onto the existing multicast delegate and run
                    ' after earlier ones.
                    Me.Events.Item("ExecuteUICommand") = CType([Delegate].Combine(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If

            End AddHandler

            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))

                Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("ExecuteUICommand", value)
                Else
                    ' When the last handler is removed, Delegate.Remove yields Nothing, so the
                    ' entry becomes Nothing and OnExecuteUICommand again reports no subscriber.
                    Me.Events.Item("ExecuteUICommand") = CType([Delegate].Remove(handler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If

            End RemoveHandler

            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)

                Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If handler IsNot Nothing Then
                    ' All handlers receive the same args instance, so a Cancel set by one handler
                    ' stays visible to later handlers and to the caller unless another handler
                    ' resets it.
                    handler.Invoke(sender, e)
                End If

            End RaiseEvent

        End Event


#End Region


#Region "Shared Resources"

        Protected boReadOnly As Boolean
        Protected sCodice As String
        Protected sTitolo As String
        Protected sStato As String
        Protected sStatoMenuLayout As String
        Protected imgStatoImage As Drawing.Image

#End Region


#Region " Proprietà "

#Region " Stato Navigazione e gestione "

        ''' <summary>
        ''' Read-only mode only disables the status drop-down, which blocks status changes. The
        ''' Previous and Next buttons stay clickable.
        ''' </summary>
        Public Property [ReadOnly]() As Boolean

            Get

                Return boReadOnly

            End Get

            Set(ByVal value As Boolean)

                Me.boReadOnly = value
                '' Stato Nodo
                If Not (Me.buNodeStatus Is Nothing) Then
                    Me.buNodeStatus.Enabled = Not (Me.boReadOnly)
                End If

            End Set

        End Property

        ''' <summary>
        ''' These attributes hide the property from the designer grid and keep it out of generated
        ''' designer code, so Codice is set only at run time.
        ''' </summary>
        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Codice() As String

            Get

                Return sCodice

            End Get

            Set(ByVal value As String)

                Me.sCodice = value
                '' Rimozione e Impostazione nuovo titolo
                If Not (Me.buElemento Is Nothing) Then
                    Me.buElemento.Codice = Me.sCodice
                End If

            End Set

        End Property

        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property Titolo() As String

            Get

                Return sTitolo

            End Get

            Set(ByVal value As String)

                Me.sTitolo = value
                '' Rimozione e Impostazione nuovo titolo
                If Not (Me.buElemento Is Nothing) Then
                    Me.buElemento.Titolo = Me.sTitolo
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

                ' The field is always updated, even when the drop-down does not exist yet;
                ' InitializeMoreComponent later reads it through Stato.
                Me.sStato = value
                '' Rimozione e Impostazione nuovo titolo
                If Not (Me.buNodeStatus Is Nothing) Then
                    Me.buNodeStatus.Text = Me.sStato
                    ' An empty or Nothing status hides the drop-down entirely; PerformLayout then
                    ' reflows the remaining items.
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

                ' Clearing the existing menu items makes command_DropDownOpening rebuild them from
                ' the new layout on the next opening. For example, changing the layout from "A" to
                ' "B" clears the items, so on the next open Count is 0 and CreateItems is called
                ' with "B". Assigning the same string does nothing.
                If Me.sStatoMenuLayout <> value Then

                    Me.sStatoMenuLayout = value
                    '' Reimpostazione e rimozione del menù
                    If Not (Me.buNodeStatus Is Nothing) AndAlso Me.buNodeStatus.DropDownItems.Count > 0 Then

                        Me.buNodeStatus.DropDownItems.Clear()

                    End If

                End If

            End Set

        End Property


        <ComponentModel.Browsable(False)> _
        <ComponentModel.Localizable(False)> _
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property StatoImage() As Drawing.Image

            Get

                Return Me.imgStatoImage

            End Get

            Set(ByVal value As Drawing.Image)

                ' This is a reference comparison, so assigning the same Image instance again skips
                ' the update and the relayout.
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

#End Region

#End Region


#Region "Shared Events"

        Private Sub command_DropDownOpening(sender As Object, args As EventArgs)

            If Not (sender Is Nothing) AndAlso (TypeOf (sender) Is ToolStripDropDownItem) Then

                Dim selected As ToolStripDropDownItem = CType(sender, ToolStripDropDownItem)

                ' The menu is built only while it is empty, so after the first successful build
                ' later openings reuse the same items until StatoMenuLayout changes.
                If (selected.DropDownItems.Count = 0) Then

                    '' Creazione del menù di stato
                    Dim createItems() As ToolStripItem = Jallavik.Framework.UI.Menu.clContextMenuManager.CreateItems(Me.StatoMenuLayout, AddressOf command_Click)
                    ' If CreateItems returns Nothing or an empty array, the menu stays empty and
                    ' the next opening tries to build it again.
                    If Not (createItems Is Nothing) AndAlso (createItems.Length > 0) Then

                        '' AddRange non perde le caratteristiche di gestione del ClickOnce del mouse down
                        selected.DropDownItems.AddRange(createItems)

                    End If

                End If

            End If

        End Sub


        Private Sub command_Click(sender As Object, args As EventArgs)

            Dim selected As ToolStripItem = CType(sender, ToolStripItem)
            ' The command name is the clicked item's Name and the value is its Tag. For example,
            ' Previous sends "buNavPrevious" with -1 and Next sends "buNavNext" with 1. The
            ' command is raised before the sender's type is checked.
            Dim result As Boolean = OnExecuteUICommand(sender, selected.Name, selected.Tag)

            ' The navigation buttons are ToolStripButton, not ToolStripMenuItem, so only status
            ' menu items can change Stato.
            If Not (sender Is Nothing) AndAlso (TypeOf (sender) Is ToolStripMenuItem) Then

                If (result) Then
                    '' Notifica del cambio avvenuto
                    Dim oSelectedMenu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

                    ' A non-Nothing Tag takes priority over the display text. For example, an item
                    ' with Tag Nothing and Text "X" sets Stato to "X", which also shows the
                    ' drop-down because the text is no longer empty.
                    Me.Stato = If(oSelectedMenu.Tag Is Nothing, oSelectedMenu.Text, oSelectedMenu.Tag.ToString)
                    ' The chosen item's image replaces the status image; a menu item with no image
                    ' sets StatoImage to Nothing.
                    Me.StatoImage = oSelectedMenu.Image

                End If

            End If

        End Sub

#End Region


#Region "Costructor"
        ''' <summary>
        ''' Items passed here are already in the collection when InitializeMoreComponent runs, so
        ''' the navigation items end up in front of them.
        ''' </summary>
        Public Sub New(ParamArray items() As ToolStripItem)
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

            '' Definizione delle risorse condivise
            Me.boReadOnly = False
            ' Empty strings rather than Nothing mean that the getters and the first assignments to
            ' the child items never carry Nothing.
            Me.sCodice = String.Empty
            Me.sTitolo = String.Empty
            Me.sStato = String.Empty
            Me.sStatoMenuLayout = String.Empty
            Me.imgStatoImage = Nothing

            Me.SuspendLayout()

            '
            ' Navigazione Previous
            '
            Me.buNavPrevious = New System.Windows.Forms.ToolStripButton
            Me.buNavPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buNavPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.buNavPrevious.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.buPreviouss24
            Me.buNavPrevious.Name = "buNavPrevious"
            ' The Tags -1 and 1 are the values passed with the navigation commands.
            Me.buNavPrevious.Tag = -1

            ' In design mode a fixed label is shown; at run time the text comes from
            ' BaseApp.GetString.
            Me.buNavPrevious.Text = If(BaseApp.DesignMode, "Precedente", BaseApp.GetString("Precedente"))

            Me.buNavPrevious.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never

            AddHandler Me.buNavPrevious.Click, AddressOf Me.command_Click

            '
            ' Elemento Selezionato
            '
            Me.buNodeStatus = New System.Windows.Forms.ToolStripDropDownButton
            ' The default image is stored in the field as well as on the button, so StatoImage
            ' returns it and a later assignment of the same instance is skipped.
            Me.imgStatoImage = Global.Jallavik.Macchine.Forms.My.Resources.Resources.StatoZZZs24
            Me.buNodeStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buNodeStatus.Image = Me.imgStatoImage
            Me.buNodeStatus.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.buNodeStatus.Name = "buNodeStatus"
            Me.buNodeStatus.Text = Me.Stato
            ' Stato is still empty at this point, so the drop-down starts hidden until a status is
            ' assigned.
            Me.buNodeStatus.Visible = Not String.IsNullOrEmpty(Me.Stato)
            Me.buNodeStatus.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.buNodeStatus.Enabled = Not Me.ReadOnly

            ' The drop-down button itself has no Click handler; only the menu items that
            ' CreateItems builds are wired to command_Click.
            AddHandler Me.buNodeStatus.DropDownOpening, AddressOf Me.command_DropDownOpening

            '
            ' Elemento Selezionato
            '
            Me.buElemento = New ucCodiceTitoloToolStripItem
            Me.buElemento.AutoSize = True
            Me.buElemento.CanSpring = True
            Me.buElemento.BackColor = System.Drawing.Color.Transparent

            '' Definizione proprietà stato
            Me.buElemento.Codice = Me.Codice
            Me.buElemento.Name = "buElemento"
            Me.buElemento.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
            Me.buElemento.Titolo = Me.Titolo

            '
            ' Navigazione Next
            '
            Me.buNavNext = New System.Windows.Forms.ToolStripButton
            Me.buNavNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.ImageAndText
            Me.buNavNext.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.buNexts24
            Me.buNavNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
            Me.buNavNext.Name = "buNavNext"
            Me.buNavNext.Tag = 1

            Me.buNavNext.Text = If(BaseApp.DesignMode, "Successivo", BaseApp.GetString("Successivo"))

            ' Right alignment pins Next to the far end of the bar while the other items stack from
            ' the left.
            Me.buNavNext.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
            Me.buNavNext.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never

            AddHandler Me.buNavNext.Click, AddressOf Me.command_Click

            '
            ' Barra degli strumenti
            '
            Me.ImageScalingSize = New System.Drawing.Size(24, 24)
            ' Combined with Overflow Never on each navigation item, this layout keeps those items
            ' on the visible bar; only other items can move into the overflow menu.
            Me.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow

            '' Inserimento di tutti gli elementi di navigazione e consultazione.
            Me.Items.Insert(0, Me.buNavNext)
            Me.Items.Insert(0, Me.buElemento)
            Me.Items.Insert(0, Me.buNodeStatus)
            Me.Items.Insert(0, Me.buNavPrevious)

            ' Layout is resumed without an immediate pass and then performed once explicitly,
            ' after all four items are in place.
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

#End Region


    End Class

End Namespace
