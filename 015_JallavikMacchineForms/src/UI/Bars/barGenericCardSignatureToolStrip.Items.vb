' Builds a card bar with three drop-down buttons: a status button, a date button hosting the
' calCardDate calendar item, and a button hosting the uCardSign editor for Firma and Mansione. The
' status menu is generated on first opening from StatoMenuLayout. Every user action becomes a
' named command raised through ExecuteUICommand, and its handlers can cancel it. A status choice
' is applied only when accepted, while date, Firma and Mansione values are stored first and then
' announced. The calendar and editor change handlers are attached when a drop-down opens and
' detached when it closes, so those two steps must stay paired.
Imports System.ComponentModel

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Sharp


Namespace UI.Bars
  Partial Public Class barGenericCardSignatureToolStrip
    Implements ISupportContextMenuClick

#Region "Eventi"
    ''' <summary>
    ''' Returns False when no handler is registered, so a command with no listener is treated like a
    ''' cancelled one. Otherwise it raises the event with fresh ExecuteUICommandCancelEventArgs and
    ''' returns True unless a handler set Cancel.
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
    ''' Handlers live in the control's Events list under the key "ExecuteUICommand", the same key
    ''' OnExecuteUICommand checks. When RemoveHandler drops the last handler, Delegate.Remove stores
    ''' Nothing there, and OnExecuteUICommand goes back to returning False.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
      AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        If hExisting Is Nothing Then
          ' The first subscriber creates the entry. Later ones are chained with Delegate.Combine,
          ' so handlers run in subscription order.
          Me.Events.AddHandler("ExecuteUICommand", value)
        Else
          Me.Events("ExecuteUICommand") = CType([Delegate].Combine(hExisting, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End If
      End AddHandler

      RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        Dim hExisting As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        If hExisting Is Nothing Then
          ' Removing a handler that was never added leaves the list unchanged in both branches.
          Me.Events.RemoveHandler("ExecuteUICommand", value)
        Else
          Me.Events("ExecuteUICommand") = CType([Delegate].Remove(hExisting, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        End If
      End RemoveHandler

      RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
        Dim hHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
        If hHandler IsNot Nothing Then
          ' All handlers share one args object, so each sees Cancel as the previous one left it,
          ' and the last one to write it decides the result.
          hHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event
#End Region

    ''' <summary>
    ''' Items passed here keep their order but end up after the three buttons, which
    ''' InitializeMoreComponent inserts at index 0.
    ''' </summary>
    Public Sub New(ByVal ParamArray items As ToolStripItem())
      MyBase.New(items)
      InitializeMoreComponent()
    End Sub

    Public Sub New()
      MyBase.New()
      InitializeMoreComponent()
    End Sub

    ''' <summary>
    ''' Read-only is applied by disabling the three drop-down buttons. The hosted calendar and
    ''' editor are not touched directly. The null checks let the setter run while the buttons do not
    ''' exist yet.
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
        If buCardDate IsNot Nothing Then
          buCardDate.Enabled = Not boReadOnly
        End If
        If buCardSign IsNot Nothing Then
          buCardSign.Enabled = Not boReadOnly
        End If
      End Set
    End Property

#Region "Proprietà nascoste"
    ''' <summary>
    ''' Hidden from the designer and never serialized, so the status is set only at runtime. An
    ''' empty or Nothing value hides the status button, and PerformLayout reflows the bar because
    ''' that button's visibility and width changed.
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Stato As String
      Get
        Return sStato
      End Get
      Set(ByVal value As String)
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
        ' Only a real change clears the generated menu. command_DropDownOpening then rebuilds it
        ' from the new layout on the next opening, because it generates items only into an empty
        ' drop-down.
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
        ' Images are compared by reference, so assigning the same instance again skips the
        ' relayout.
        If imgStatoImage IsNot value Then
          imgStatoImage = value
          If buNodeStatus IsNot Nothing Then
            buNodeStatus.Image = imgStatoImage
            Me.PerformLayout()
          End If
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DataScheda As Date
      Get
        Return Me.dtDataScheda
      End Get
      Set(ByVal value As Date)
        Me.dtDataScheda = value
        If buCardDate IsNot Nothing Then
          ' Date.MinValue is the no-date marker and shows sDataLabelTextNull. Any other date goes
          ' through sDataLabelTextFormat, which in its design-mode form prints "Data: " followed
          ' by a two-digit day and month and a four-digit year.
          buCardDate.Text = If(Me.dtDataScheda = Date.MinValue, Me.sDataLabelTextNull, String.Format(Me.sDataLabelTextFormat, Me.dtDataScheda))
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property FirmaScheda As String
      Get
        Return Me.sFirmaScheda
      End Get
      Set(ByVal value As String)
        Me.sFirmaScheda = value
        If buCardSign IsNot Nothing Then
          ' Nothing or empty shows sFirmaLabelTextNull. Otherwise the design-mode format turns
          ' "ABC" into "Firma: ABC".
          buCardSign.Text = If(String.IsNullOrEmpty(Me.sFirmaScheda), Me.sFirmaLabelTextNull, String.Format(Me.sFirmaLabelTextFormat, Me.sFirmaScheda))
        End If
      End Set
    End Property

    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property MansioneScheda As String
      Get
        Return Me.sMansioneScheda
      End Get
      Set(ByVal value As String)
        ' The value is only stored, with no caption. command_DropDownOpening copies it into
        ' uCardSign each time buCardSign opens.
        Me.sMansioneScheda = value
      End Set
    End Property
#End Region

    Private Sub command_DropDownOpening(ByVal sender As Object, ByVal args As EventArgs)
      ' Elementi non necessari vengono generati a richiesta.
      If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripDropDownItem Then
        Dim drdiSender As ToolStripDropDownItem
        Dim tsiArray As ToolStripItem()

        drdiSender = CType(sender, ToolStripDropDownItem)

        If drdiSender Is buNodeStatus Then
          ' Progressivo.
          If drdiSender.DropDownItems.Count = 0 Then
            ' The generated items get command_Click as their click handler. A Nothing or empty
            ' result leaves the drop-down empty, so generation is tried again on the next opening.
            tsiArray = clContextMenuManager.CreateItems(StatoMenuLayout, New EventHandler(AddressOf command_Click))
            If tsiArray IsNot Nothing AndAlso tsiArray.Length > 0 Then
              drdiSender.DropDownItems.AddRange(tsiArray)
            End If
          End If
          ' 20190627 - FIX - Modifiche per gestione della data, firma, mansione.
        ElseIf drdiSender Is buCardDate Then
          buCardDate.DropDownDirection = ToolStripDropDownDirection.AboveLeft
          ' Preselects the stored date, or the current moment while DataScheda still holds the
          ' Date.MinValue marker.
          calCardDate.SelectionEnd = If(Me.DataScheda = Date.MinValue, Now(), Me.DataScheda)
          ' Subscribed only while the drop-down is open and removed in command_DropDownClosed.
          ' Without that removal, each opening would add another handler and a single pick would
          ' raise the command several times.
          AddHandler calCardDate.DateSelected, AddressOf calCardDate_DateSelected
        ElseIf drdiSender Is buCardSign Then
          buCardSign.DropDownDirection = ToolStripDropDownDirection.AboveLeft
          ' Values are loaded before the change handlers are attached. Any change notification
          ' these assignments raise therefore does not come back into FirmaScheda or
          ' MansioneScheda.
          uCardSign.Firma = Me.FirmaScheda
          uCardSign.Mansione = Me.MansioneScheda
          AddHandler uCardSign.FirmaChanged, AddressOf uCardSign_FirmaChanged
          AddHandler uCardSign.MansioneChanged, AddressOf uCardSign_MansioneChanged
          ' 20190627 - FIX - Fine.
        End If
      End If

    End Sub

    ''' <summary>
    ''' Only buCardDate and buCardSign subscribe here. This handler undoes exactly the subscriptions
    ''' made in command_DropDownOpening, so calendar and editor changes reach the bar only while
    ''' their drop-down is open.
    ''' </summary>
    Private Sub command_DropDownClosed(ByVal sender As Object, ByVal args As EventArgs)
      If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripDropDownButton Then
        Dim drdiSender As ToolStripDropDownButton

        drdiSender = CType(sender, ToolStripDropDownButton)

        ' 20190627 - FIX - Modifiche per gestione della data, firma, mansione.
        If drdiSender Is buCardDate Then
          RemoveHandler calCardDate.DateSelected, AddressOf calCardDate_DateSelected
        ElseIf drdiSender Is buCardSign Then
          RemoveHandler uCardSign.FirmaChanged, AddressOf uCardSign_FirmaChanged
          RemoveHandler uCardSign.MansioneChanged, AddressOf uCardSign_MansioneChanged
        End If
        ' 20190627 - FIX - Fine.
      End If

    End Sub

    ''' <summary>
    ''' Only generated status menu items reach this handler. On acceptance the button shows the
    ''' item's Tag, or its caption when there is no Tag, through Stato and StatoImage.
    ''' </summary>
    Private Sub command_Click(ByVal sender As Object, ByVal args As EventArgs)
      If sender IsNot Nothing AndAlso TypeOf sender Is ToolStripMenuItem Then
        ' Stato
        Dim msSender As ToolStripMenuItem

        msSender = CType(sender, ToolStripMenuItem)

        ' The item's Name is the command and its Tag the value. With no ExecuteUICommand
        ' subscriber the call returns False, so choosing an item then leaves Stato and StatoImage
        ' unchanged.
        If OnExecuteUICommand(sender, msSender.Name, msSender.Tag) Then
          Me.Stato = If(msSender.Tag Is Nothing, msSender.Text, msSender.Tag.ToString())
          Me.StatoImage = msSender.Image
        End If
      End If

    End Sub

    ' 20190627 - FIX - Modifiche per gestione della data, firma, mansione.
    Private Sub calCardDate_DateSelected(ByVal sender As Object, e As DateRangeEventArgs)
      ' e.End is the last day of the selected range. The date and caption are updated before the
      ' command is raised, and the result is ignored, so a handler that cancels does not undo the
      ' new date.
      Me.DataScheda = e.End
      OnExecuteUICommand(Me, "DataScheda", Me.DataScheda)
    End Sub

    Private Sub uCardSign_FirmaChanged(ByVal sender As Object, e As EventArgs)
      ' Same order as the date: the value is stored and shown first, then announced, and
      ' cancelling has no effect on it.
      Me.FirmaScheda = uCardSign.Firma
      OnExecuteUICommand(Me, "FirmaScheda", Me.FirmaScheda)
    End Sub

    Private Sub uCardSign_MansioneChanged(ByVal sender As Object, e As EventArgs)
      ' Mansione has no caption, so only the field changes before the command is raised.
      Me.MansioneScheda = uCardSign.Mansione
      OnExecuteUICommand(Me, "MansioneScheda", Me.MansioneScheda)
    End Sub

    Private Sub uCardSign_FirmaDefaultClicked(ByVal sender As Object, e As CancelEventArgs(Of String))
      Dim sCommand = "FirmaSchedaDefault"

      ' Metto in cancel così evito che il bottone venga chiuso.
      e.Cancel = True
      ' Comando template.
      e.Value = sCommand

      ' The command carries no value. What goes back to uCardSign is e.Value: the command name
      ' when a listener accepts, or String.Empty when there is no listener or it cancels.
      If Not OnExecuteUICommand(Me, sCommand, Nothing) Then
        ' Per evitare che il doropdown venga chiuso metto il noncommand.
        e.Value = String.Empty
      End If

    End Sub

    Private Sub uCardSign_MansioneDefaultClicked(ByVal sender As Object, e As CancelEventArgs(Of String))
      ' Mirrors uCardSign_FirmaDefaultClicked with the "MansioneSchedaDefault" command, including
      ' the String.Empty fallback.
      Dim sCommand = "MansioneSchedaDefault"

      ' Metto in cancel così evito che il bottone venga chiuso.
      e.Cancel = True
      ' Comando template.
      e.Value = sCommand

      If Not OnExecuteUICommand(Me, sCommand, Nothing) Then
        ' Per evitare che il doropdown venga chiuso metto il noncommand.
        e.Value = String.Empty
      End If

    End Sub
    ' 20190627 - FIX - Fine.

#Region "Inizializzazioni costruttore aggiuntive"
    ''' <summary>
    ''' Shared by both constructors. Label strings go through BaseApp.GetString at runtime and use
    ''' the literals in design mode. They must be set before the buCardSign and buCardDate captions
    ''' are computed below. Fields are set directly, not through the properties, because the buttons
    ''' do not exist yet.
    ''' </summary>
    Private Sub InitializeMoreComponent()

      ' Dichiarazione variabili utilizzabili sia in fase di design sia in fase di runtime.
      If Not BaseApp.DesignMode Then
        sFirmaLabelTextFormat = BaseApp.GetString("Firma: {0}")
        sFirmaLabelTextNull = BaseApp.GetString("Firma tecnico")
        sDataLabelTextFormat = BaseApp.GetString("Data: {0:dd/MM/yyyy}")
        sDataLabelTextNull = BaseApp.GetString("Data scheda")
      Else
        sFirmaLabelTextFormat = "Firma: {0}"
        sFirmaLabelTextNull = "Firma tecnico"
        sDataLabelTextFormat = "Data: {0:dd/MM/yyyy}"
        sDataLabelTextNull = "Data scheda"
      End If

      ' Dichiarazione variabili generali.
      boReadOnly = False
      sStato = String.Empty
      sStatoMenuLayout = String.Empty
      imgStatoImage = Nothing
      ' 20190627 - FIX - Modifiche per gestione della data, firma, mansione.
      dtDataScheda = Date.MinValue
      sFirmaScheda = String.Empty
      sMansioneScheda = String.Empty
      ' 20190627 - FIX - Fine.

      ' Dichiarazione variabili controlli.
      With Me

        ' Resource suspend.
        .SuspendLayout()

        ' Bottone "stato".
        buNodeStatus = New ToolStripDropDownButton()
        ' Default image for the status button, later replaced through StatoImage. The button
        ' starts hidden because Stato is empty.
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

        ' 20190627 - FIX - Modifiche per gestione della data, firma, mansione.
        ' Componente utente della firma.
        uCardSign = New ucTecnicoMansioneToolStripItem()
        ' uCardSign is created before buCardSign because it becomes that button's only drop-down
        ' item. Its default-click events stay subscribed for the bar's whole life, unlike the
        ' change events.
        With uCardSign
          .BackColor = Color.Transparent
          .Firma = Me.FirmaScheda
          .Mansione = Me.MansioneScheda
          .Name = "uCardSign"
          .Text = String.Empty
          AddHandler .FirmaDefaultClicked, AddressOf uCardSign_FirmaDefaultClicked
          AddHandler .MansioneDefaultClicked, AddressOf uCardSign_MansioneDefaultClicked
        End With

        ' Bottone "firma scheda".
        buCardSign = New ToolStripDropDownButton()
        With buCardSign
          .Alignment = ToolStripItemAlignment.Right
          .DropDownItems.AddRange(New ToolStripItem() {uCardSign})
          .DropDownDirection = ToolStripDropDownDirection.AboveLeft
          .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
          .Image = My.Resources.buFirmas24
          .TextImageRelation = TextImageRelation.ImageAboveText
          .Name = "buCardSign"
          .Text = If(String.IsNullOrEmpty(Me.FirmaScheda), Me.sFirmaLabelTextNull, String.Format(Me.sFirmaLabelTextFormat, Me.FirmaScheda))
          .Overflow = ToolStripItemOverflow.Never
          .Enabled = Not Me.ReadOnly
          AddHandler .DropDownOpening, AddressOf command_DropDownOpening
          AddHandler .DropDownClosed, AddressOf command_DropDownClosed
        End With

        ' Componente utente del calendario.
        calCardDate = New ucMonthCalendarToolStripItem()
        ' SelectionEnd starts at Date.MinValue. command_DropDownOpening replaces it with the
        ' stored date or the current moment before the calendar is shown.
        With calCardDate
          .Name = "calCardDate"
          .SelectionEnd = Me.DataScheda
          .Text = String.Empty
        End With

        ' Bottone "data scheda".
        buCardDate = New ToolStripDropDownButton()
        With buCardDate
          .Alignment = ToolStripItemAlignment.Right
          .DropDownItems.AddRange(New ToolStripItem() {calCardDate})
          .DropDownDirection = ToolStripDropDownDirection.AboveLeft
          .DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
          .Image = My.Resources.buDatas24
          .TextImageRelation = TextImageRelation.ImageAboveText
          .Name = "buCardDate"
          .Text = If(Me.DataScheda = Date.MinValue, Me.sDataLabelTextNull, String.Format(Me.sDataLabelTextFormat, Me.DataScheda))
          .Overflow = ToolStripItemOverflow.Never
          .Enabled = Not Me.ReadOnly
          AddHandler .DropDownOpening, AddressOf command_DropDownOpening
          AddHandler .DropDownClosed, AddressOf command_DropDownClosed
        End With
        ' 20190627 - FIX - Fine.

        ' Immagine bottoni.
        .ImageScalingSize = New Size(24, 24)

        ' Layout.
        .LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow

        ' 20190627 - FIX - Modifiche per gestione della data, firma, mansione.
        ' Pulsanti aggiunti da setup.
        Me.Items.Insert(0, buCardSign)
        ' Each insert goes to index 0, so inserting in reverse gives the order buNodeStatus,
        ' buCardDate, buCardSign, followed by any items passed to the constructor.
        Me.Items.Insert(0, buCardDate)
        Me.Items.Insert(0, buNodeStatus)
        ' 20190627 - FIX - Fine.

        ' Resource resume.
        .ResumeLayout(False)
        ' ResumeLayout(False) skips the pending layout, so this single call lays out the bar once
        ' with all items in place.
        .PerformLayout()

      End With

    End Sub
#End Region

  End Class
End Namespace
