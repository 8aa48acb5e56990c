' Builds a navigation bar with previous and next buttons, a status drop-down, and a buElemento
' item showing Codice and Titolo. Clicks on the navigation buttons and on status menu items all go
' through command_Click. That handler raises the item's Name and Tag as a cancellable
' ExecuteUICommand, with -1 and +1 as the navigation values. The status menu is generated on first
' opening from StatoMenuLayout and regenerated after the layout changes. An accepted status choice
' updates the status caption and image.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Sharp


Namespace UI.Bars
  Partial Public Class barGenericTreeNavigationToolStrip
    Implements ISupportContextMenuClick

#Region "Eventi"
    ''' <summary>
    ''' Returns False when nothing is subscribed. Otherwise it returns True unless a handler set
    ''' Cancel on the shared args.
    ''' </summary>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
      OnExecuteUICommand = False

      If MyBase.Events("ExecuteUICommand") IsNot Nothing Then
        Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
        RaiseEvent ExecuteUICommand(sender, e)
        OnExecuteUICommand = Not e.Cancel
      End If

      Return OnExecuteUICommand

    End Function

    ''' <summary>
    ''' Handlers are kept in the control's Events list under the key "ExecuteUICommand" and chained
    ''' with Delegate.Combine in subscription order. Removing the last one stores Nothing, which
    ''' makes OnExecuteUICommand return False again.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
      AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        If hExisting Is Nothing Then
          Me.Events.AddHandler("ExecuteUICommand", value)
        Else
          Me.Events("ExecuteUICommand") = CType([Delegate].Combine(hExisting, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End If
      End AddHandler

      RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        If hExisting Is Nothing Then
          Me.Events.RemoveHandler("ExecuteUICommand", value)
        Else
          Me.Events("ExecuteUICommand") = CType([Delegate].Remove(hExisting, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End If
      End RemoveHandler

      RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
        Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        If hHandler IsNot Nothing Then
          hHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event
#End Region

    Public Sub New(ByVal ParamArray items As ToolStripItem())
      MyBase.New(items)
      InitializeMoreComponent()
    End Sub

    Public Sub New()
      MyBase.New()
      InitializeMoreComponent()
    End Sub

    ''' <summary>
    ''' Only the status button follows ReadOnly. The previous and next buttons stay enabled, so
    ''' navigation commands are still raised on a read-only bar.
    ''' </summary>
    Public Property [ReadOnly] As Boolean
      Get
        Return boReadOnly
      End Get
      Set(ByVal value As Boolean)
        boReadOnly = value
        If buNodeStatus IsNot Nothing Then
          buNodeStatus.Enabled = Not boReadOnly
        End If
      End Set
    End Property

#Region "Proprietà nascoste"
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Codice As String
      Get
        Return Me.sCodice
      End Get
      Set(ByVal value As String)
        ' Kept in a field and pushed to buElemento, which displays it. Titolo below works the same
        ' way.
        Me.sCodice = value
        If buElemento IsNot Nothing Then
          buElemento.Codice = Me.sCodice
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Titolo As String
      Get
        Return Me.sTitolo
      End Get
      Set(ByVal value As String)
        Me.sTitolo = value
        If buElemento IsNot Nothing Then
          buElemento.Titolo = Me.sTitolo
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Stato As String
      Get
        Return sStato
      End Get
      Set(ByVal value As String)
        ' Empty or Nothing hides the status button. PerformLayout reflows the bar because the
        ' button's visibility and width changed.
        sStato = value
        If buNodeStatus IsNot Nothing Then
          buNodeStatus.Text = sStato
          buNodeStatus.Visible = Not String.IsNullOrEmpty(sStato)
          Me.PerformLayout()
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property StatoMenuLayout As String
      Get
        Return sStatoMenuLayout
      End Get
      Set(ByVal value As String)
        ' Clearing the generated items on a real change makes command_DropDownOpening build them
        ' again from the new layout, since it generates only into an empty drop-down.
        If sStatoMenuLayout <> value Then
          sStatoMenuLayout = value
          If buNodeStatus IsNot Nothing AndAlso buNodeStatus.DropDownItems.Count > 0 Then
            buNodeStatus.DropDownItems.Clear()
          End If
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property StatoImage As Image
      Get
        Return imgStatoImage
      End Get
      Set(ByVal value As Image)
        ' Reference comparison: assigning the same Image instance again skips the relayout.
        If imgStatoImage IsNot value Then
          imgStatoImage = value
          If buNodeStatus IsNot Nothing Then
            buNodeStatus.Image = imgStatoImage
            Me.PerformLayout()
          End If
        End If
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Only buNodeStatus subscribes here. Its items therefore come from StatoMenuLayout, get
    ''' command_Click as their click handler, and are created once per layout. A Nothing or empty
    ''' result leaves the drop-down empty, and generation is retried on the next opening.
    ''' </summary>
    Private Sub command_DropDownOpening(ByVal sender As Object, ByVal args As EventArgs)
      ' Elementi non necessari vengono generati a richiesta.
      If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripDropDownItem Then
        Dim drdiSender As ToolStripDropDownItem
        Dim tsiArray As ToolStripItem()

        drdiSender = CType(sender, ToolStripDropDownItem)

        If drdiSender.DropDownItems.Count = 0 Then
          tsiArray = clContextMenuManager.CreateItems(StatoMenuLayout, New EventHandler(AddressOf command_Click))
          If tsiArray IsNot Nothing AndAlso tsiArray.Length > 0 Then
            drdiSender.DropDownItems.AddRange(tsiArray)
          End If
        End If
      End If

    End Sub

    ''' <summary>
    ''' Shared by the navigation buttons and the generated status items. Clicking buNavNext, for
    ''' example, raises the command "buNavNext" with value 1; a ToolStripButton is not a
    ''' ToolStripMenuItem, so the status is left alone. A status item changes Stato only when the
    ''' command is accepted, and with no subscriber the command counts as refused.
    ''' </summary>
    Private Sub command_Click(ByVal sender As Object, ByVal args As EventArgs)
      Dim tsiSender As ToolStripItem
      Dim boResult As Boolean

      tsiSender = CType(sender, ToolStripItem)

      boResult = OnExecuteUICommand(sender, tsiSender.Name, tsiSender.Tag)

      If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripMenuItem AndAlso boResult Then
        ' Stato
        Dim msSender As ToolStripMenuItem

        msSender = CType(sender, ToolStripMenuItem)

        ' Shows the Tag when one is set, otherwise the caption, through Stato and StatoImage.
        Me.Stato = If(msSender.Tag Is Nothing, msSender.Text, msSender.Tag.ToString())
        Me.StatoImage = msSender.Image
      End If

    End Sub

#Region "Inizializzazioni costruttore aggiuntive"
    ''' <summary>
    ''' Shared by both constructors. Fields are set directly because the items do not exist yet, and
    ''' the empty Stato makes the status button start hidden. Button captions go through
    ''' BaseApp.GetString at runtime and use the literals in design mode.
    ''' </summary>
    Private Sub InitializeMoreComponent()

      ' Dichiarazione variabili generali
      boReadOnly = False
      sCodice = String.Empty
      sTitolo = String.Empty
      sStato = String.Empty
      sStatoMenuLayout = String.Empty
      imgStatoImage = Nothing

      ' Dichiarazione variabili controlli
      With Me

        ' Resource suspend
        .SuspendLayout()

        ' Bottone "precedente".
        buNavPrevious = New ToolStripButton()
        With buNavPrevious
          .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
          .TextImageRelation = TextImageRelation.ImageAboveText
          .Image = My.Resources.buPreviouss24
          .Name = "buNavPrevious"
          ' The Tag is the value sent with the command: -1 here and +1 on buNavNext.
          .Tag = -1
          .Text = If(BaseApp.DesignMode = False, BaseApp.GetString("Precedente"), "Precedente")
          .Overflow = ToolStripItemOverflow.Never
          AddHandler .Click, AddressOf command_Click
        End With

        ' Bottone "stato".
        buNodeStatus = New ToolStripDropDownButton()
        imgStatoImage = My.Resources.StatoZZZs24
        With buNodeStatus
          .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
          .Image = imgStatoImage
          .TextImageRelation = TextImageRelation.ImageAboveText
          .Name = "buNodeStatus"
          .Text = Me.Stato
          .Visible = Not String.IsNullOrEmpty(Me.Stato)
          .Overflow = ToolStripItemOverflow.Never
          .Enabled = Not Me.ReadOnly
          AddHandler .DropDownOpening, AddressOf command_DropDownOpening
        End With

        ' Label "Elemento (codice - titolo)".
        buElemento = New ucCodiceTitoloToolStripItem()
        With buElemento
          .AutoSize = True
          .CanSpring = True
          .BackColor = Color.Transparent
          .Codice = Me.Codice
          .Name = "buElemento"
          .Overflow = ToolStripItemOverflow.Never
          .Titolo = Me.Titolo
        End With

        ' Bottone "successivo".
        buNavNext = New ToolStripButton()
        With buNavNext
          .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
          .Image = My.Resources.buNexts24
          .TextImageRelation = TextImageRelation.ImageAboveText
          .Name = "buNavNext"
          .Tag = +1
          .Text = If(BaseApp.DesignMode = False, BaseApp.GetString("Successivo"), "Successivo")
          ' Right alignment puts buNavNext at the right end, with the other items stacked from the
          ' left.
          .Alignment = ToolStripItemAlignment.Right
          .Overflow = ToolStripItemOverflow.Never
          AddHandler .Click, AddressOf command_Click
        End With

        ' Immagine bottoni.
        .ImageScalingSize = New Size(24, 24)

        ' Layout.
        .LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow

        ' Pulsanti.
        .Items.Insert(0, buNavNext)
        ' Each item is inserted at index 0 in reverse, giving the order buNavPrevious,
        ' buNodeStatus, buElemento, buNavNext, followed by any items passed to the constructor.
        .Items.Insert(0, buElemento)
        .Items.Insert(0, buNodeStatus)
        .Items.Insert(0, buNavPrevious)

        ' Resource resume
        .ResumeLayout(False)
        ' ResumeLayout(False) defers layout, so this single call lays out all four items together.
        .PerformLayout()

      End With

    End Sub
#End Region

  End Class
End Namespace
