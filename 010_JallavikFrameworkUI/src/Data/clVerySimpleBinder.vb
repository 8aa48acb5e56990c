' Binds Windows Forms controls to fields of a BindingSource and turns the bindings' Format, Parse
' and BindingComplete events and the controls' Validating and Validated events into the binder's
' own events, kept in a lazily created EventHandlerList. AssignField walks a control tree and
' binds each control whose Tag names a source property. It picks the bound property, update mode
' and null value from the control's type, stores the field name in the Tag and records one Binding
' per field name in a dictionary. A parsed value is held in LastParse until a successful write
' from the focused control reports it through eChangedFieldValue and then eIsModiChanged, which
' clears it. Validation raises eValidatingFieldValue with the control's value and
' eValidatedFieldValue with the data source's value; a non-empty ErrorMessage set by a handler
' becomes the error text carried by eValidationCompleted.
Imports Jallavik.Framework.UI.Grid
Imports System.ComponentModel
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.List

Namespace Data

  ''' <summary>
  ''' Very simple field binder with automatic binding and controls validation.
  ''' </summary>
  Public Class clVerySimpleBinder

#Region " Events "

    ''' <summary>
    ''' Each custom event keeps its delegate in the shared EventHandlerList under its own string
    ''' key. The first subscriber goes in through Events.AddHandler, and later ones replace the
    ''' stored entry with the combined delegate, so the event invokes every subscriber in the order
    ''' they subscribed.
    ''' </summary>
    Public Custom Event eControlBindingComplete As EventHandler(Of BindingCompleteEventArgs)
      AddHandler(value As EventHandler(Of BindingCompleteEventArgs))
        Dim handler As EventHandler(Of BindingCompleteEventArgs) = CType(Events.Item("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eControlBindingComplete", value)
        Else
          Events.Item("eControlBindingComplete") = CType([Delegate].Combine(handler, value), EventHandler(Of BindingCompleteEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of BindingCompleteEventArgs))
        ' Removing rebuilds the stored delegate with Delegate.Remove; once the last subscriber is
        ' removed the entry holds Nothing, and the On methods treat that as no subscribers.
        Dim handler As EventHandler(Of BindingCompleteEventArgs) = CType(Events.Item("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eControlBindingComplete", value)
        Else
          Events.Item("eControlBindingComplete") = CType([Delegate].Remove(handler, value), EventHandler(Of BindingCompleteEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As BindingCompleteEventArgs)
        Dim handler As EventHandler(Of BindingCompleteEventArgs) = CType(Events.Item("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' Hooked to every binding's BindingComplete in AssignField, so it runs both when values are
    ''' pushed into the control and when they are written back to the data source.
    ''' </summary>
    Protected Overridable Sub OnControlBindingComplete(sender As Object, e As BindingCompleteEventArgs)
      ' cEvents is tested before Events, so raising an event never creates the list when nobody
      ' has ever subscribed.
      If Not cEvents Is Nothing AndAlso Not Events.Item("eControlBindingComplete") Is Nothing Then
        RaiseEvent eControlBindingComplete(sender, e)
      End If
      'Verifico se è stato impostato il valore del campo a livello di dato
      If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success AndAlso e.Binding.Control.Focused Then
        ' The focus test limits the report to writes coming from the control the user is in; a
        ' write from another control leaves LastParse pending until the next report or parse.
        OnChangedFieldValue()
      End If
    End Sub

    ''' <summary>
    ''' Raised from each binding's Format; a handler can replace e.Value to change what the control
    ''' shows.
    ''' </summary>
    Public Custom Event eControlFormatValue As EventHandler(Of ConvertEventArgs)
      AddHandler(value As EventHandler(Of ConvertEventArgs))
        Dim handler As EventHandler(Of ConvertEventArgs) = CType(Events.Item("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eControlFormatValue", value)
        Else
          Events.Item("eControlFormatValue") = CType([Delegate].Combine(handler, value), EventHandler(Of ConvertEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of ConvertEventArgs))
        Dim handler As EventHandler(Of ConvertEventArgs) = CType(Events.Item("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eControlFormatValue", value)
        Else
          Events.Item("eControlFormatValue") = CType([Delegate].Remove(handler, value), EventHandler(Of ConvertEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As ConvertEventArgs)
        Dim handler As EventHandler(Of ConvertEventArgs) = CType(Events.Item("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' Forwards the binding's Format only when someone is subscribed; the binder itself does no
    ''' formatting here.
    ''' </summary>
    Protected Overridable Sub OnControlFormatValue(sender As Object, e As ConvertEventArgs)
      If Not cEvents Is Nothing AndAlso Not Events.Item("eControlFormatValue") Is Nothing Then
        RaiseEvent eControlFormatValue(sender, e)
      End If
    End Sub

    ''' <summary>
    ''' Raised from the Parse of bindings whose control was enabled when bound; a handler can
    ''' replace e.Value before it is converted and written to the source.
    ''' </summary>
    Public Custom Event eControlParseValue As EventHandler(Of ConvertEventArgs)
      AddHandler(value As EventHandler(Of ConvertEventArgs))
        Dim handler As EventHandler(Of ConvertEventArgs) = CType(Events.Item("eControlParseValue"), EventHandler(Of ConvertEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eControlParseValue", value)
        Else
          Events.Item("eControlParseValue") = CType([Delegate].Combine(handler, value), EventHandler(Of ConvertEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of ConvertEventArgs))
        Dim handler As EventHandler(Of ConvertEventArgs) = CType(Events.Item("eControlParseValue"), EventHandler(Of ConvertEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eControlParseValue", value)
        Else
          Events.Item("eControlParseValue") = CType([Delegate].Remove(handler, value), EventHandler(Of ConvertEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As ConvertEventArgs)
        Dim handler As EventHandler(Of ConvertEventArgs) = CType(Events.Item("eControlParseValue"), EventHandler(Of ConvertEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' Runs before eControlParseValue handlers, so LastParse records e.Value as it was when Parse
    ''' was raised, not any value a handler substitutes afterwards.
    ''' </summary>
    Protected Friend Overridable Sub OnControlParseValue(sender As Object, e As ConvertEventArgs)
      If (Not sender Is Nothing) AndAlso (TypeOf sender Is Binding) Then
        ' Keyed by the full BindingMember, so a dotted field name such as "Customer.City" is
        ' reported whole.
        Me.LastParse = New Tuple(Of String, Object)(CType(sender, Binding).BindingMemberInfo.BindingMember, e.Value)
        ' Mono's Binding raises no BindingComplete once it has written the value to the source: the change of
        ' the focused control is reported after the write, as the BindingComplete below does (a second call
        ' finds LastParse cleared and does nothing).
        Dim ctrl As Windows.Forms.Control = CType(sender, Binding).Control
        ' BeginInvoke needs a window handle, hence the IsHandleCreated test; the posted call runs
        ' only after the current Parse and the write that follows it have finished.
        If ctrl IsNot Nothing AndAlso ctrl.Focused AndAlso ctrl.IsHandleCreated Then ctrl.BeginInvoke(New Action(Sub() OnChangedFieldValue()))
      End If
      If Not cEvents Is Nothing AndAlso Not Events.Item("eControlParseValue") Is Nothing Then
        RaiseEvent eControlParseValue(sender, e)
      End If
    End Sub

    ''' <summary>
    ''' Raised once per consumed LastParse with the field name and the parsed value; a handler may
    ''' set ErrorMessage to return an error to the caller.
    ''' </summary>
    Public Custom Event eChangedFieldValue As EventHandler(Of FieldValueCancelEventArgs)
      AddHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eChangedFieldValue", value)
        Else
          Events.Item("eChangedFieldValue") = CType([Delegate].Combine(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eChangedFieldValue", value)
        Else
          Events.Item("eChangedFieldValue") = CType([Delegate].Remove(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As FieldValueCancelEventArgs)
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' Returns the ErrorMessage the handlers left on the arguments, or an empty string when nobody
    ''' is subscribed.
    ''' </summary>
    Protected Friend Overridable Function OnChangedFieldValue(sFieldName As String, objCurrentValue As Object) As String
      If Not cEvents Is Nothing AndAlso Not Events.Item("eChangedFieldValue") Is Nothing Then
        Dim evArgs As New FieldValueCancelEventArgs(sFieldName, objCurrentValue)
        RaiseEvent eChangedFieldValue(Me, evArgs)
        Return evArgs.ErrorMessage
      End If
      Return String.Empty
    End Function
    ''' <summary>
    ''' Consumes the pending LastParse. The BindingComplete path and the posted call from
    ''' OnControlParseValue can both arrive for one edit; the first reports the change and clears
    ''' LastParse, so the second returns an empty string.
    ''' </summary>
    Protected Friend Overridable Function OnChangedFieldValue() As String
      If Not Me.LastParse Is Nothing Then
        ' eChangedFieldValue runs first so that its error text can be passed on to eIsModiChanged
        ' below.
        Dim sError As String = OnChangedFieldValue(Me.LastParse.Item1, Me.LastParse.Item2)
        ' eIsModiChanged gets new arguments with the same name and value, plus the error found by
        ' eChangedFieldValue, so its handlers can react to a rejected change.
        If (Not cEvents Is Nothing AndAlso Not Events.Item("eIsModiChanged") Is Nothing) Then
          Dim evArgs As New FieldValueCancelEventArgs(Me.LastParse.Item1, Me.LastParse.Item2)
          evArgs.ErrorMessage = sError
          RaiseEvent eIsModiChanged(Me, evArgs)
        End If
        ' Clearing after both events means a handler that causes another parse during the events
        ' has its value dropped here.
        Me.LastParse = Nothing
        Return sError
      End If
      Return String.Empty
    End Function

    ''' <summary>
    ''' Raised after each reported field change, and with empty arguments from OnIsModiChanged for
    ''' callers outside the binder.
    ''' </summary>
    Public Custom Event eIsModiChanged As EventHandler(Of FieldValueCancelEventArgs)
      AddHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eIsModiChanged"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eIsModiChanged", value)
        Else
          Events.Item("eIsModiChanged") = CType([Delegate].Combine(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eIsModiChanged"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eIsModiChanged", value)
        Else
          Events.Item("eIsModiChanged") = CType([Delegate].Remove(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As FieldValueCancelEventArgs)
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eIsModiChanged"), EventHandler(Of FieldValueCancelEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' Raises the eIsModiChanged event with empty arguments.
    ''' </summary>
    Public Sub OnIsModiChanged()
      If (Not cEvents Is Nothing AndAlso Not Events.Item("eIsModiChanged") Is Nothing) Then
        RaiseEvent eIsModiChanged(Me, FieldValueCancelEventArgs.Empty)
      End If
    End Sub

    ''' <summary>
    ''' Raised from control_Validating with the value read from the control's bound property, before
    ''' it reaches the data source.
    ''' </summary>
    Public Custom Event eValidatingFieldValue As EventHandler(Of FieldValueCancelEventArgs)
      AddHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eValidatingFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eValidatingFieldValue", value)
        Else
          Events.Item("eValidatingFieldValue") = CType([Delegate].Combine(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eValidatingFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eValidatingFieldValue", value)
        Else
          Events.Item("eValidatingFieldValue") = CType([Delegate].Remove(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As FieldValueCancelEventArgs)
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eValidatingFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' A non-empty returned message makes control_Validating cancel, so focus stays in the control.
    ''' </summary>
    Protected Friend Overridable Function OnValidatingFieldValue(sFieldName As String, objNewValue As Object) As String
      If Not cEvents Is Nothing AndAlso Not Events.Item("eValidatingFieldValue") Is Nothing Then
        Dim evArgs As New FieldValueCancelEventArgs(sFieldName, objNewValue)
        RaiseEvent eValidatingFieldValue(Me, evArgs)
        Return evArgs.ErrorMessage
      End If
      Return String.Empty
    End Function

    ''' <summary>
    ''' Raised from ValidateField with the value read from the current item of the data source,
    ''' after the binding has written it.
    ''' </summary>
    Public Custom Event eValidatedFieldValue As EventHandler(Of FieldValueCancelEventArgs)
      AddHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eValidatedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eValidatedFieldValue", value)
        Else
          Events.Item("eValidatedFieldValue") = CType([Delegate].Combine(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of FieldValueCancelEventArgs))
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eValidatedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eValidatedFieldValue", value)
        Else
          Events.Item("eValidatedFieldValue") = CType([Delegate].Remove(handler, value), EventHandler(Of FieldValueCancelEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As FieldValueCancelEventArgs)
        Dim handler As EventHandler(Of FieldValueCancelEventArgs) = CType(Events.Item("eValidatedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' The returned message becomes a field's entry in the text that ValidateField builds.
    ''' </summary>
    Protected Friend Overridable Function OnValidatedFieldValue(sFieldName As String, objNewValue As Object) As String
      If Not cEvents Is Nothing AndAlso Not Events.Item("eValidatedFieldValue") Is Nothing Then
        Dim evArgs As New FieldValueCancelEventArgs(sFieldName, objNewValue)
        RaiseEvent eValidatedFieldValue(Me, evArgs)
        Return evArgs.ErrorMessage
      End If
      Return String.Empty
    End Function

    ''' <summary>
    ''' The sender is the control that was checked, or Nothing when ValidateField reports the
    ''' combined errors of every field; an empty message means the check passed.
    ''' </summary>
    Public Custom Event eValidationCompleted As EventHandler(Of EventArgs(Of String))
      AddHandler(value As EventHandler(Of EventArgs(Of String)))
        Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Events.Item("eValidationCompleted"), EventHandler(Of EventArgs(Of String)))
        If handler Is Nothing Then
          Events.AddHandler("eValidationCompleted", value)
        Else
          Events.Item("eValidationCompleted") = CType([Delegate].Combine(handler, value), EventHandler(Of EventArgs(Of String)))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of EventArgs(Of String)))
        Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Events.Item("eValidationCompleted"), EventHandler(Of EventArgs(Of String)))
        If handler Is Nothing Then
          Events.RemoveHandler("eValidationCompleted", value)
        Else
          Events.Item("eValidationCompleted") = CType([Delegate].Remove(handler, value), EventHandler(Of EventArgs(Of String)))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As EventArgs(Of String))
        Dim handler As EventHandler(Of EventArgs(Of String)) = CType(Events.Item("eValidationCompleted"), EventHandler(Of EventArgs(Of String)))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' Reports success: eValidationCompleted is raised with an empty message.
    ''' </summary>
    Protected Friend Overridable Sub OnValidationCompleted(ctrl As Object)
      OnValidationCompleted(ctrl, String.Empty)
    End Sub
    Protected Friend Overridable Sub OnValidationCompleted(ctrl As Object, sErrorMessage As String)
      If Not cEvents Is Nothing AndAlso Not Events.Item("eValidationCompleted") Is Nothing Then
        Dim evArgs As New EventArgs(Of String)(sErrorMessage)
        RaiseEvent eValidationCompleted(ctrl, evArgs)
      End If
    End Sub

    ''' <summary>
    ''' Raised for every bound control and then for the binder itself whenever EnableControls is
    ''' set; a handler that sets Managed stops the default change.
    ''' </summary>
    Public Custom Event eEnablingControl As EventHandler(Of EnablingControlEventArgs)
      AddHandler(value As EventHandler(Of EnablingControlEventArgs))
        Dim handler As EventHandler(Of EnablingControlEventArgs) = CType(Events.Item("eEnablingControl"), EventHandler(Of EnablingControlEventArgs))
        If handler Is Nothing Then
          Events.AddHandler("eEnablingControl", value)
        Else
          Events.Item("eEnablingControl") = CType([Delegate].Combine(handler, value), EventHandler(Of EnablingControlEventArgs))
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of EnablingControlEventArgs))
        Dim handler As EventHandler(Of EnablingControlEventArgs) = CType(Events.Item("eEnablingControl"), EventHandler(Of EnablingControlEventArgs))
        If handler Is Nothing Then
          Events.RemoveHandler("eEnablingControl", value)
        Else
          Events.Item("eEnablingControl") = CType([Delegate].Remove(handler, value), EventHandler(Of EnablingControlEventArgs))
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As EnablingControlEventArgs)
        Dim handler As EventHandler(Of EnablingControlEventArgs) = CType(Events.Item("eEnablingControl"), EventHandler(Of EnablingControlEventArgs))
        If Not handler Is Nothing Then handler.Invoke(sender, e)
      End RaiseEvent
    End Event
    ''' <summary>
    ''' The field name is passed only when it is not empty; the binder's own call from
    ''' EnableControls passes an empty one.
    ''' </summary>
    Protected Friend Overridable Sub OnEnablingControl(ctrl As Object, sFieldName As String, boNewValue As Boolean)
      Dim evArgs As EnablingControlEventArgs
      If String.IsNullOrEmpty(sFieldName) Then
        evArgs = New EnablingControlEventArgs(boNewValue)
      Else
        evArgs = New EnablingControlEventArgs(sFieldName, boNewValue)
      End If
      If Not cEvents Is Nothing AndAlso Not Events.Item("eEnablingControl") Is Nothing Then
        RaiseEvent eEnablingControl(ctrl, evArgs)
      End If
      ' Default handling when no handler took over. Text boxes become read-only rather than
      ' disabled, other controls are disabled, and an object that is neither the binder nor a
      ' Control is left alone.
      If Not evArgs.Managed Then
        ' For the binder itself only the flag is stored; EnableControls has already set it before
        ' this call, so a handler that manages this case does not undo that assignment.
        If ctrl Is Me Then
          Me.boEnableControls = evArgs.NewValue
        ElseIf TypeOf ctrl Is TextBoxBase Then
          CType(ctrl, TextBoxBase).ReadOnly = Not evArgs.NewValue
        ElseIf TypeOf ctrl Is Control Then
          CType(ctrl, Control).Enabled = evArgs.NewValue
        End If
      End If
    End Sub

    ''' <summary>
    ''' Created on first use by Events. The On methods read this field directly, so raising with no
    ''' subscribers allocates nothing.
    ''' </summary>
    Private cEvents As EventHandlerList = Nothing
    Public ReadOnly Property [Events]() As EventHandlerList
      Get
        If cEvents Is Nothing Then cEvents = New EventHandlerList()
        Return cEvents
      End Get
    End Property

#End Region

#Region " APIs and Properties "

    ''' <summary>
    ''' Holds the field name and value of a parse whose change has not been reported yet; it is
    ''' Nothing when nothing is pending.
    ''' </summary>
    Private tuLastParse As Tuple(Of String, Object) = Nothing
    ''' <summary>
    '''  Stores the last created "parse" event that changed the value of the field (assigned from OnControlParseValue)
    ''' </summary>
    ''' <returns>Tuple containing the field name and the value assigned</returns>
    Public Overridable Property LastParse As Tuple(Of String, Object)
      Get
        Return tuLastParse
      End Get
      Protected Set(value As Tuple(Of String, Object))
        tuLastParse = value
      End Set
    End Property

    ''' <summary>
    ''' True at construction; changing it goes through the property below so that the controls
    ''' follow.
    ''' </summary>
    Private boEnableControls As Boolean = True
    ''' <summary>
    ''' Flag to indicate if controls bound with this binder are enabled or disabled
    ''' </summary>
    Public Overridable Property EnableControls() As Boolean
      Get
        Return boEnableControls
      End Get
      Set(boNewValue As Boolean)
        ' The flag is stored before any eEnablingControl handler runs, so handlers already read
        ' the new value from EnableControls.
        boEnableControls = boNewValue
        ' Only bindings still recorded in the dictionary are visited; a control whose entry was
        ' replaced by a later binding of the same field name is not touched.
        If Not Me.dicDataBindingItems Is Nothing AndAlso Me.dicDataBindingItems.Count > 0 Then
          For Each kvp As KeyValuePair(Of String, Windows.Forms.Binding) In Me.dicDataBindingItems
            Dim sFields As String = kvp.Key
            Dim bind As Windows.Forms.Binding = kvp.Value
            If Not bind Is Nothing AndAlso Not bind.Control Is Nothing Then
              Me.OnEnablingControl(bind.Control, sFields, boNewValue)
            End If
          Next
        End If
        ' The binder is notified last, after all its controls.
        Me.OnEnablingControl(Me, String.Empty, boNewValue)
      End Set
    End Property

    ''' <summary>
    ''' One Binding per field name. Binding a second control to the same name replaces the first
    ''' here, so only the later control is checked by ValidateField() and found through its Tag.
    ''' </summary>
    Private dicDataBindingItems As Dictionary(Of String, Windows.Forms.Binding) = Nothing
    Protected Overridable Property DataBindingItems(ByVal sKey As String) As Windows.Forms.Binding
      Get
        ' A missing key or a dictionary not yet created both give Nothing, which callers such as
        ' ValidateField(String) treat as nothing to check.
        If Not Me.dicDataBindingItems Is Nothing AndAlso Me.dicDataBindingItems.Count > 0 Then
          Dim bind As Windows.Forms.Binding = Nothing
          If Not Me.dicDataBindingItems.TryGetValue(sKey, bind) Then
            Return Nothing
          Else
            Return bind
          End If
        Else
          Return Nothing
        End If
      End Get
      Set(value As Windows.Forms.Binding)
        ' On the very first assignment the dictionary is created and the pair is added as given.
        If Me.dicDataBindingItems Is Nothing Then
          Me.dicDataBindingItems = New Dictionary(Of String, Windows.Forms.Binding)
          Me.dicDataBindingItems.Add(sKey, value)
        Else
          ' Otherwise an existing entry is replaced, and assigning Nothing removes the key.
          If Me.dicDataBindingItems.ContainsKey(sKey) Then Me.dicDataBindingItems.Remove(sKey)
          If Not value Is Nothing Then Me.dicDataBindingItems.Add(sKey, value)
        End If
      End Set
    End Property

    ''' <summary>
    ''' Automatic binder for generic controls
    ''' </summary>
    Public Overridable Sub AssignField(ByRef ctrlRef As Windows.Forms.Control)
      ' Only controls that carry their own BindingSource through IVerySimpleBinderSource are
      ' bound; any other control passed here is ignored.
      If TypeOf ctrlRef Is IVerySimpleBinderSource Then
        AssignField(ctrlRef, CType(ctrlRef, IVerySimpleBinderSource).Source)
      End If
    End Sub

    ''' <summary>
    ''' Assignment using a default bindingsource
    ''' </summary>
    Public Overridable Sub AssignField(ByRef ctrlRef As Windows.Forms.Control, ByRef bsSource As Windows.Forms.BindingSource)
      ' A control whose Tag names a property of the source items is bound itself and its children
      ' are skipped. Otherwise every child is visited, and a child implementing
      ' IVerySimpleBinderSource switches to its own Source for its whole subtree. For example, a
      ' panel with no Tag that holds a TextBox tagged "Name" binds that TextBox to the Name
      ' property of bsSource.
      If (Not ctrlRef Is Nothing) AndAlso (Not bsSource Is Nothing) Then
        ' The property list of the source's items; when it is empty nothing in the tree is bound.
        Dim colProperties As PropertyDescriptorCollection = bsSource.GetItemProperties(Nothing)
        If (Not colProperties Is Nothing) AndAlso (colProperties.Count > 0) Then
          Dim boAssignedAll As Boolean = True
          If Not ctrlRef.Tag Is Nothing Then
            Dim sTagName As String = ctrlRef.Tag.ToString
            If Not String.IsNullOrEmpty(sTagName) Then
              ' The lookup ignores case. A dotted Tag is bound without checking, and
              ' priGetPropertyDescriptor resolves it later part by part; a Tag that matches
              ' nothing leaves the control unbound, and its children are scanned.
              If sTagName.Contains(".") OrElse (Not colProperties.Find(sTagName, True) Is Nothing) Then
                AssignField(ctrlRef, sTagName, bsSource)
                boAssignedAll = False
              End If
            End If
          End If
          If boAssignedAll AndAlso (Not ctrlRef.Controls Is Nothing) Then
            For Each ctrlFIGLIO As Windows.Forms.Control In ctrlRef.Controls
              If TypeOf ctrlFIGLIO Is IVerySimpleBinderSource Then
                Me.AssignField(ctrlFIGLIO, CType(ctrlFIGLIO, IVerySimpleBinderSource).Source)
              Else
                Me.AssignField(ctrlFIGLIO, bsSource)
              End If
            Next
          End If
        End If
      End If
    End Sub

    ''' <summary>
    ''' Specific assignment to a default bindingsource and specific control property name
    ''' </summary>
    ''' <param name="ctrlRef">Control object</param>
    ''' <param name="sFieldName">Data source field name</param>
    ''' <param name="bsSource">Default bindingsource</param>
    Public Overridable Sub AssignField(ByRef ctrlRef As Windows.Forms.Control, ByVal sFieldName As String, ByRef bsSource As Windows.Forms.BindingSource)
      ' Chooses the bound property, formatting, update mode and null value from the control's
      ' type. The tests run in order and the first match wins, so a control matching several of
      ' them gets the earliest.
      Dim bnd As Windows.Forms.Binding = Nothing
      If TypeOf ctrlRef Is Windows.Forms.TextBox Then
        ' TextBox: formatted Text that is written on every change; a null value shows as an empty
        ' text.
        bnd = New Binding("Text", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
      ElseIf TypeOf ctrlRef Is Windows.Forms.Label Then
        ' Label: display only, never written back, with null and empty values shown as empty text.
        bnd = New Binding("Text", bsSource, sFieldName, False, DataSourceUpdateMode.Never, String.Empty, String.Empty)
      ElseIf TypeOf ctrlRef Is Windows.Forms.CheckBox Then
        ' CheckBox and RadioButton bind Checked, and a null value shows as unchecked.
        bnd = New Binding("Checked", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, False)
      ElseIf TypeOf ctrlRef Is Windows.Forms.RadioButton Then
        bnd = New Binding("Checked", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, False)
      ElseIf TypeOf ctrlRef Is ucLocalListComboBox Then
        Try
          Dim cblocale As ucLocalListComboBox = CType(ctrlRef, ucLocalListComboBox)
          ' Two bindings are made for ucLocalListComboBox: a one-way SelectedLocaleCI binding
          ' added at once, and a two-way SelectedIndex binding whose conversions go to the
          ' control's own handlers.
          Dim bnd1 As New Binding("SelectedLocaleCI", bsSource, sFieldName, True, DataSourceUpdateMode.Never, "IT")
          ctrlRef.DataBindings.Add(bnd1)
          bnd = New Binding("SelectedIndex", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
          AddHandler bnd.BindingComplete, AddressOf cblocale.proBindingCompleteLocale
          AddHandler bnd.Format, AddressOf cblocale.proFormatLocale
          AddHandler bnd.Parse, AddressOf cblocale.proParseLocale
        Catch ex As Exception
          ' A failure here leaves no two-way binding to register, although the one-way binding may
          ' already have been added.
          bnd = Nothing
        End Try
      ElseIf TypeOf ctrlRef Is ucComboBox Then
        ' ucComboBox binds SelectedValue, and a null value is shown as DBNull.
        bnd = New Binding("SelectedValue", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
      ElseIf TypeOf ctrlRef Is Windows.Forms.ComboBox Then
        ' A drop-down list can hold only its own items, so its selected value is bound; an
        ' editable combo binds its free text instead.
        If CType(ctrlRef, Windows.Forms.ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then
          bnd = New Binding("SelectedValue", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
        Else
          bnd = New Binding("Text", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
        End If
      ElseIf TypeOf ctrlRef Is ucGrid Then
        bnd = New Binding("MyValue", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)
      ElseIf TypeOf ctrlRef Is Windows.Forms.DateTimePicker Then
        Dim dtp As Windows.Forms.DateTimePicker = CType(ctrlRef, Windows.Forms.DateTimePicker)
        ' A custom format left empty shows the date on Windows and nothing under Mono: the theme's date format.
        If dtp.Format = DateTimePickerFormat.Custom AndAlso String.IsNullOrEmpty(dtp.CustomFormat) AndAlso Framework.App.BaseApp.Current.ThemeMan IsNot Nothing Then
          dtp.CustomFormat = Framework.App.BaseApp.Current.ThemeMan.ApplicationDateFormat(EasyRender.ApplicationUIElement.Control)
        End If
        ' The format captured here is the one restored whenever a date is shown again.
        Dim sDateFormat As String = dtp.CustomFormat
        ' A null date leaves the picker on the date it holds (Mono's binding throws where .NET's keeps it), which it does
        ' not show (a blank custom format, as the program's grids blank a date): the date shown is the date saved.
        bnd = New Binding("Value", bsSource, sFieldName, True, DataSourceUpdateMode.OnPropertyChanged, dtp.Value)
        Dim bndDate As Binding = bnd
        ' Whether the current row holds no date (Mono formats the null value, not the null).
        Dim fnNoDate = Function() As Boolean
                         If bndDate.BindingManagerBase Is Nothing OrElse bndDate.BindingManagerBase.Position < 0 Then Return False
                         Dim pr = priGetPropertyDescriptor(bndDate.BindingManagerBase.Current, TypeDescriptor.GetProperties(bndDate.BindingManagerBase.Current), bndDate.BindingMemberInfo.BindingField)
                         Return pr.Item1 IsNot Nothing AndAlso pr.Item1.GetValue(pr.Item2) Is Nothing
                       End Function
        AddHandler bnd.Format, Sub(sender As Object, e As ConvertEventArgs)
                                 ' Runs on every format; a single space as custom format shows
                                 ' blank text when the row has no date.
                                 If dtp.Format = DateTimePickerFormat.Custom Then dtp.CustomFormat = If(fnNoDate(), " ", sDateFormat)
                               End Sub
        ' In the picker the user sees the date it holds, to type over it; leaving it blank again when no date was taken.
        AddHandler dtp.Enter, Sub(sender As Object, e As EventArgs)
                                If dtp.Format = DateTimePickerFormat.Custom Then dtp.CustomFormat = sDateFormat
                              End Sub
        AddHandler dtp.Leave, Sub(sender As Object, e As EventArgs)
                                ' Blanks the picker again on leaving if no date was taken while it
                                ' had focus.
                                If dtp.Format = DateTimePickerFormat.Custom AndAlso fnNoDate() Then dtp.CustomFormat = " "
                              End Sub
        ' The date the user picks from the calendar is saved, also the one the picker holds, for which it raises no change.
        AddHandler dtp.CloseUp, Sub(sender As Object, e As EventArgs)
                                  ' When the row already holds a date, picking one changes Value
                                  ' and follows the normal Parse path.
                                  If Not fnNoDate() Then Return
                                  ' Writes the date the picker holds even though its value did not
                                  ' change, because that value was only hidden.
                                  bndDate.WriteValue()
                                  If dtp.Format = DateTimePickerFormat.Custom Then dtp.CustomFormat = sDateFormat
                                  ' Keyed by BindingField here, while OnControlParseValue uses the
                                  ' full BindingMember; the change is reported at once, without
                                  ' waiting for BindingComplete.
                                  Me.LastParse = New Tuple(Of String, Object)(bndDate.BindingMemberInfo.BindingField, dtp.Value)
                                  OnChangedFieldValue()
                                End Sub
      ElseIf TypeOf ctrlRef Is ucBaseDataListView Then
        Dim ctrlList As ucBaseDataListView = CType(ctrlRef, ucBaseDataListView)
        ' ucBaseDataListView writes on validation, and the control's own handlers convert between
        ' its selection and the key value.
        bnd = New Binding("SelectedIndex", bsSource, sFieldName, True, DataSourceUpdateMode.OnValidation)
        AddHandler bnd.BindingComplete, AddressOf ctrlList.OnBindingCompletePrimaryKey
        AddHandler bnd.Format, AddressOf ctrlList.OnFormatPrimaryKey
        AddHandler bnd.Parse, AddressOf ctrlList.OnParsePrimaryKey
      Else
        'non mi formatta mai il valore per le label ed i campi non editabili...
        bnd = New Binding("Text", bsSource, sFieldName, False, DataSourceUpdateMode.OnValidation, String.Empty, String.Empty)
      End If
      ' Every binding built here ends in the generic overload, including Nothing, which that
      ' overload ignores.
      AssignField(ctrlRef, sFieldName, bnd)
    End Sub

    ''' <summary>
    ''' Generic assignment with a defined binding
    ''' </summary>
    Public Overridable Sub AssignField(ByVal ctrlRef As Windows.Forms.Control, ByVal sFieldName As String, ByRef bnd As Windows.Forms.Binding)
      ' Bindings set to Nothing are ignored, so a failed setup adds nothing.
      If Not bnd Is Nothing Then
        ' The enabled state is read only at binding time. A control bound while disabled gets no
        ' Parse hook and no Validating or Validated handlers, and enabling it later through
        ' EnableControls does not add them.
        Dim boSetValidating As Boolean = ctrlRef.Enabled
        AddHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
        AddHandler bnd.Format, AddressOf OnControlFormatValue
        If boSetValidating Then AddHandler bnd.Parse, AddressOf OnControlParseValue
        ' Clears any earlier binding of the same property, together with the validation handlers,
        ' so binding a control again does not stack bindings or invoke the handlers twice.
        Me.UnAssignField(ctrlRef, bnd)
        ctrlRef.DataBindings.Add(bnd)
        ' Replaces any binding previously recorded under this field name.
        Me.DataBindingItems(sFieldName) = bnd
        ' The Tag is filled only when it is empty, because the validation handlers find the field
        ' through it; a Tag that already holds text keeps that text.
        If ctrlRef.Tag Is Nothing Then
          ctrlRef.Tag = sFieldName
        ElseIf String.IsNullOrEmpty(CStr(ctrlRef.Tag)) Then
          ctrlRef.Tag = sFieldName
        End If
        If boSetValidating Then
          AddHandler ctrlRef.Validating, AddressOf Me.control_Validating
          AddHandler ctrlRef.Validated, AddressOf Me.control_Validated
        End If
      End If
    End Sub

    ''' <summary>
    ''' Removes the bindings of the control to the same property as the given binding.
    ''' </summary>
    Public Overridable Sub UnAssignField(ByRef ctrlRef As Windows.Forms.Control, ByRef bnd As Windows.Forms.Binding)
      ' Bindings are collected first and removed afterwards, because removing items from
      ' DataBindings while enumerating it would break the enumeration. The dictionary entry is
      ' left in place for AssignField to overwrite, and any exception is swallowed.
      Try
        If Not ctrlRef Is Nothing AndAlso ctrlRef.DataBindings.Count > 0 Then
          Dim colBND As List(Of Windows.Forms.Binding) = Nothing
          For Each bnd_item As Windows.Forms.Binding In ctrlRef.DataBindings
            ' Matches by bound property name only, so a binding of the same property made by other
            ' code is removed too.
            If bnd_item.PropertyName = bnd.PropertyName Then
              If colBND Is Nothing Then
                colBND = New List(Of Windows.Forms.Binding) From {bnd_item}
              Else
                colBND.Add(bnd_item)
              End If
            End If
          Next
          If Not colBND Is Nothing Then
            ' The validation handlers are detached only when a matching binding was found;
            ' AssignField attaches them again afterwards.
            RemoveHandler ctrlRef.Validating, AddressOf Me.control_Validating
            RemoveHandler ctrlRef.Validated, AddressOf Me.control_Validated
            For Each bnd_item As Binding In colBND
              RemoveHandler bnd_item.BindingComplete, AddressOf OnControlBindingComplete
              RemoveHandler bnd_item.Format, AddressOf OnControlFormatValue
              RemoveHandler bnd_item.Parse, AddressOf OnControlParseValue
              ctrlRef.DataBindings.Remove(bnd_item)
            Next
          End If
        End If
      Catch ex As Exception
      End Try
    End Sub

    ''' <summary>
    ''' Removes all bindings to a datasource of the control.
    ''' </summary>
    Public Overridable Sub UnAssignField(ByRef ctrlRef As Windows.Forms.Control)
      ' Removes every binding on the control, not just those made by the binder, and clears the
      ' matching dictionary entries; any exception is swallowed.
      Try
        If Not ctrlRef Is Nothing AndAlso ctrlRef.DataBindings.Count > 0 Then
          Dim colBND As List(Of Windows.Forms.Binding) = Nothing
          For Each bnd As Windows.Forms.Binding In ctrlRef.DataBindings
            If colBND Is Nothing Then
              colBND = New List(Of Windows.Forms.Binding) From {bnd}
            Else
              colBND.Add(bnd)
            End If
          Next
          If Not colBND Is Nothing Then
            RemoveHandler ctrlRef.Validating, AddressOf Me.control_Validating
            RemoveHandler ctrlRef.Validated, AddressOf Me.control_Validated
            For Each bnd As Binding In colBND
              ' Assigning Nothing removes the dictionary entry stored under that field name.
              Me.DataBindingItems(bnd.BindingMemberInfo.BindingField) = Nothing
              RemoveHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
              RemoveHandler bnd.Format, AddressOf OnControlFormatValue
              RemoveHandler bnd.Parse, AddressOf OnControlParseValue
              ctrlRef.DataBindings.Remove(bnd)
            Next
          End If
        End If
      Catch ex As Exception
      End Try
    End Sub

    ''' <summary>
    ''' Validates every recorded field and raises the error events.
    ''' </summary>
    Public Overridable Function ValidateField() As String
      Return Me.ValidateField(True)
    End Function
    ''' <summary>
    ''' Validate all managed fields, controls and records.
    ''' Raise a custom ValidationCompleted pseudo event
    ''' containinf the error message description.
    ''' </summary>
    Public Overridable Function ValidateField(boRaiseEventOnError As Boolean) As String
      ' Errors are joined one per line with a trailing line break; for example, "A required" and
      ' "B too long" give "A required", a line break, "B too long" and a line break. An exception
      ' discards whatever has been collected and yields an empty string.
      Dim strBuilder As Text.StringBuilder = Nothing
      Try
        If Not Me.dicDataBindingItems Is Nothing AndAlso Me.dicDataBindingItems.Count > 0 Then
          For Each kvp As KeyValuePair(Of String, Windows.Forms.Binding) In Me.dicDataBindingItems
            Dim sFields As String = kvp.Key
            Dim bind As Windows.Forms.Binding = kvp.Value
            ' Each field also raises its own eValidationCompleted before the combined one.
            Dim sError As String = Me.ValidateField(sFields, bind, boRaiseEventOnError)
            If Not String.IsNullOrEmpty(sError) Then
              If strBuilder Is Nothing Then
                strBuilder = New Text.StringBuilder(sError)
                strBuilder.AppendLine()
              Else
                strBuilder.AppendLine(sError)
              End If
            End If
          Next
        End If
      Catch ex As Exception
        strBuilder = Nothing
      Finally
        If Not strBuilder Is Nothing Then
          ' The combined event is raised only when at least one field failed, with Nothing as
          ' sender.
          If boRaiseEventOnError Then OnValidationCompleted(Nothing, strBuilder.ToString)
        End If
      End Try
      If Not strBuilder Is Nothing Then
        Return strBuilder.ToString
      End If
      Return String.Empty
    End Function
    ''' <summary>
    ''' A field name with no recorded binding gives Nothing, so nothing is checked and an empty
    ''' string is returned.
    ''' </summary>
    Public Overridable Function ValidateField(ByVal sFieldName As String) As String
      Return ValidateField(sFieldName, Me.DataBindingItems(sFieldName), True)
    End Function
    Public Overridable Function ValidateField(ByVal sFieldName As String, boRaiseEventOnError As Boolean) As String
      Return ValidateField(sFieldName, Me.DataBindingItems(sFieldName), boRaiseEventOnError)
    End Function

    Public Overridable Function ValidateField(ByVal sFieldName As String, ByRef bnd As Windows.Forms.Binding) As String
      Return ValidateField(sFieldName, bnd, True)
    End Function
    ''' <summary>
    ''' Performs individually column validation.
    ''' </summary>
    ''' <param name="boRaiseEventOnError">Throw automatically event eValidationCompleted</param>
    Public Overridable Function ValidateField(ByVal sFieldName As String, ByRef bnd As Windows.Forms.Binding, boRaiseEventOnError As Boolean) As String
      ' Checks the value in the data source rather than the value in the control. It needs a
      ' BindingSource with a current item and a field that resolves; otherwise no event is raised
      ' and an empty string is returned.
      Dim sError As String = String.Empty
      'Recupero la proprietà corrente della colonna
      If (Not bnd Is Nothing) AndAlso (Not bnd.Control Is Nothing) Then
        Try
          If (Not bnd.DataSource Is Nothing) AndAlso TypeOf bnd.DataSource Is BindingSource Then
            Dim bs As BindingSource = CType(bnd.DataSource, BindingSource)
            If Not bs.Current Is Nothing Then
              Dim colProperties As PropertyDescriptorCollection = bs.GetItemProperties(Nothing)
              If Not colProperties Is Nothing AndAlso colProperties.Count > 0 Then
                ' Dotted field names are followed through nested objects by
                ' priGetPropertyDescriptor.
                Dim pr As Tuple(Of PropertyDescriptor, Object) = priGetPropertyDescriptor(bs.Current, colProperties, sFieldName)
                If Not pr.Item1 Is Nothing Then
                  Dim objDataBindingObject As Object = pr.Item1.GetValue(pr.Item2)
                  sError = Me.OnValidatedFieldValue(sFieldName, objDataBindingObject)
                  'Gestisce la notifica dell'errore
                  If (Not String.IsNullOrEmpty(sError)) AndAlso (boRaiseEventOnError <> False) Then
                    Me.OnValidationCompleted(bnd.Control, sError)
                  Else
                    Me.OnValidationCompleted(bnd.Control)
                  End If
                End If
              End If
            End If
          End If
        Catch ex As Exception
        End Try
      End If
      Return sError
    End Function
    ''' <summary>
    ''' Splits the name at its first dot and recurses into the value of that property. For example,
    ''' "Customer.Address.City" finds Customer on the current item, then Address on that object, and
    ''' returns the City descriptor with the Address object to read it from. A missing property, a
    ''' Nothing along the path or an exception returns Nothing as descriptor, and callers then
    ''' ignore the object.
    ''' </summary>
    Private Function priGetPropertyDescriptor(ByVal objCurrent As Object, ByVal colProperties As PropertyDescriptorCollection, ByVal sFieldName As String) As Tuple(Of PropertyDescriptor, Object)
      Dim pr As Tuple(Of PropertyDescriptor, Object) = Nothing
      Try
        If Not String.IsNullOrEmpty(sFieldName) Then
          Dim iIndex As Integer = sFieldName.IndexOf("."c)
          ' A name with no dot, or with a dot in first place, is looked up whole, ignoring case.
          If iIndex <= 0 Then
            pr = New Tuple(Of PropertyDescriptor, Object)(colProperties.Find(sFieldName, True), objCurrent)
          Else
            Dim sPropName As String = sFieldName.Substring(0, iIndex)
            Dim prop As PropertyDescriptor = colProperties.Find(sPropName, True)
            If Not prop Is Nothing Then
              Dim objItem As Object = prop.GetValue(objCurrent)
              If Not objItem Is Nothing Then
                Dim colItemsProp As PropertyDescriptorCollection = TypeDescriptor.GetProperties(objItem)
                pr = priGetPropertyDescriptor(objItem, colItemsProp, sFieldName.Substring(iIndex + 1))
              End If
            End If
          End If
        End If
      Catch ex As Exception
      Finally
        If pr Is Nothing Then pr = New Tuple(Of PropertyDescriptor, Object)(Nothing, objCurrent)
      End Try
      Return pr
    End Function
    ''' <summary>
    ''' Looks up the binding through the Tag and reads the control's bound property (for example
    ''' Text on a TextBox) through TypeDescriptor. A non-empty message from eValidatingFieldValue
    ''' reports the error and cancels, keeping focus in the control. A Tag with no binding, or an
    ''' exception, leaves the validation to pass.
    ''' </summary>
    Private Sub control_Validating(sender As Object, e As CancelEventArgs)
      If (Not sender Is Nothing) AndAlso (TypeOf sender Is Windows.Forms.Control) Then
        Dim ctrl As Windows.Forms.Control = DirectCast(sender, Windows.Forms.Control)
        If Not ctrl.Tag Is Nothing Then
          Try
            Dim sFieldName As String = ctrl.Tag.ToString
            Dim bind As Windows.Forms.Binding = Me.DataBindingItems(sFieldName)
            If (Not bind Is Nothing) Then
              Dim colProperties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(ctrl)
              If Not colProperties Is Nothing AndAlso colProperties.Count > 0 Then
                Dim pr As PropertyDescriptor = colProperties.Find(bind.PropertyName, True)
                If Not pr Is Nothing Then
                  Dim objGUIObject As Object = pr.GetValue(ctrl)
                  Dim strMsg As String = Me.OnValidatingFieldValue(sFieldName, objGUIObject)
                  If Not String.IsNullOrEmpty(strMsg) Then
                    Me.OnValidationCompleted(ctrl, strMsg)
                    e.Cancel = True
                    Return
                  Else
                    Me.OnValidationCompleted(ctrl)
                    e.Cancel = False
                  End If
                End If
              End If
            End If
          Catch ex As Exception
          End Try
        End If
      End If
    End Sub
    ''' <summary>
    ''' Runs only after Validating was not cancelled, and then checks the data-source value of the
    ''' field named in the Tag, raising the field's error events.
    ''' </summary>
    Private Sub control_Validated(sender As Object, e As EventArgs)
      If (Not sender Is Nothing) AndAlso (TypeOf sender Is Windows.Forms.Control) Then
        Dim ctrl As Windows.Forms.Control = DirectCast(sender, Windows.Forms.Control)
        If Not ctrl.Tag Is Nothing Then
          Dim sFieldName As String = ctrl.Tag.ToString
          Me.ValidateField(sFieldName)
        End If
      End If
    End Sub

    ''' <summary>
    ''' Flips each sibling RadioButton that has the same Checked state as the sender. Checking one
    ''' unchecks the checked siblings, and unchecking one checks every unchecked sibling. For
    ''' example, with A checked, checking B sets A to False and leaves C False. The sender must have
    ''' a parent.
    ''' </summary>
    Private Sub radio_CheckedChanged(sender As Object, e As EventArgs)
      If TypeOf sender Is Windows.Forms.RadioButton Then
        Dim radio As Windows.Forms.RadioButton = CType(sender, Windows.Forms.RadioButton)
        For Each ctrl As Windows.Forms.Control In radio.Parent.Controls
          If ctrl IsNot sender AndAlso TypeOf ctrl Is Windows.Forms.RadioButton Then
            Dim other As Windows.Forms.RadioButton = CType(ctrl, Windows.Forms.RadioButton)
            If other.Checked = radio.Checked Then other.Checked = Not radio.Checked
          End If
        Next
      End If
    End Sub
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Private so that a binder is always created by one of the binding constructors.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Binding happens inside the constructor, so nothing raised during it reaches handlers: none
    ''' can be subscribed before the constructor returns.
    ''' </summary>
    Public Sub New(ctrlNEW As Windows.Forms.Control)
      Me.New()
      AssignField(ctrlNEW)
    End Sub
    ''' <summary>
    ''' Binds the whole control tree to the given source, letting descendants with their own source
    ''' switch to it.
    ''' </summary>
    Public Sub New(ctrlNEW As Windows.Forms.Control, bsSourceNEW As Windows.Forms.BindingSource)
      Me.New()
      AssignField(ctrlNEW, bsSourceNEW)
    End Sub

#End Region

  End Class

End Namespace
