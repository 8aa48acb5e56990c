' Text node control for Aga TreeViewAdv that edits a node label in a plain TextBox. CreateEditor
' fills the box from GetLabel and wires key and text handlers. Typing updates sLabel and asks the
' tree to resize the editor. Enter applies the edit and Escape discards it. When applied,
' DoApplyChanges raises the cancellable ValueChanging with the path, DataPropertyName and new
' text, then calls SetLabel and raises ValueChanged. Both events are kept in the component Events
' list under string keys. DisposeEditor removes the handlers that CreateEditor added.
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports System.Drawing
Imports System.Windows.Forms
Imports Jallavik.ADR.Core.UI.Tree.Nodes
Imports Jallavik.ADR.Core.UI.Tree.Events
Namespace Core.UI.Tree.NodeControls
  Public Class NodeRegularTextBox
    Inherits BaseTextControl
    '============================================================================================================
    Private Const MIN_TEXT_BOX_WIDTH As Integer = 30
    ''' <summary>
    ''' The text currently in the editor, which CalculateEditorSize measures when columns are not
    ''' used.
    ''' </summary>
    Private sLabel As String = String.Empty
    '--------------------------------------------------------------------------------------------------------------
    Public Custom Event ValueChanged As EventHandler(Of TreePathEventArgs)
      AddHandler(value As EventHandler(Of TreePathEventArgs))
        ' Handlers are combined into the delegate stored under the "ValueChanged" key, and the
        ' first handler is stored through Events.AddHandler.
        Dim hCurrent As EventHandler(Of TreePathEventArgs) = DirectCast(Events("ValueChanged"), EventHandler(Of TreePathEventArgs))
        If hCurrent Is Nothing Then
          Events.AddHandler("ValueChanged", value)
        Else
          Events("ValueChanged") = [Delegate].Combine(hCurrent, value)
        End If
      End AddHandler
      RemoveHandler(value As EventHandler(Of TreePathEventArgs))
        Dim hCurrent As EventHandler(Of TreePathEventArgs) = DirectCast(Events("ValueChanged"), EventHandler(Of TreePathEventArgs))
        If hCurrent Is Nothing Then
          Events.RemoveHandler("ValueChanged", value)
        Else
          ' Removing the last handler leaves Nothing under the key, which the On methods read as
          ' having no subscribers.
          Events("ValueChanged") = [Delegate].Remove(hCurrent, value)
        End If
      End RemoveHandler
      RaiseEvent(sender As Object, e As TreePathEventArgs)
        ' Looks the delegate up at raise time, so handlers added or removed in the meantime are
        ' honoured.
        Dim hCurrent As EventHandler(Of TreePathEventArgs) = DirectCast(Events("ValueChanged"), EventHandler(Of TreePathEventArgs))
        If hCurrent IsNot Nothing Then hCurrent.Invoke(sender, e)
      End RaiseEvent
    End Event
    '--------------------------------------------------------------------------------------------------------------
    Public Custom Event ValueChanging As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs)
      AddHandler(value As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
        ' Uses the same key-based combine pattern as ValueChanged, under the "ValueChanging" key.
        Dim hCurrent As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs) = DirectCast(Events("ValueChanging"), NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
        If hCurrent Is Nothing Then
          Events.AddHandler("ValueChanging", value)
        Else
          Events("ValueChanging") = [Delegate].Combine(hCurrent, value)
        End If
      End AddHandler
      RemoveHandler(value As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
        Dim hCurrent As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs) = DirectCast(Events("ValueChanging"), NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
        If hCurrent Is Nothing Then
          Events.RemoveHandler("ValueChanging", value)
        Else
          Events("ValueChanging") = [Delegate].Remove(hCurrent, value)
        End If
      End RemoveHandler
      RaiseEvent(sender As InteractiveControl, e As TreePathEditFieldCancelEventArgs)
        Dim hCurrent As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs) = DirectCast(Events("ValueChanging"), NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
        If hCurrent IsNot Nothing Then hCurrent.Invoke(sender, e)
      End RaiseEvent
    End Event
    '--------------------------------------------------------------------------------------------------------------
    Protected Overridable Function OnValueChanging(args As TreePathEditFieldCancelEventArgs) As Boolean
      ' With no subscribers the change is allowed.
      Dim boEsito As Boolean = True

      If Not Events("ValueChanging") Is Nothing Then
        RaiseEvent ValueChanging(Me, args)
        ' The change goes ahead unless some handler set Cancel on the shared arguments.
        boEsito = Not args.Cancel
      End If

      Return boEsito
    End Function

    Protected Overridable Function OnValueChanging(ByVal node As TreeNodeAdv, ByVal objNewValue As Object) As Boolean
      Dim boEsito As Boolean = True

      If Not Events("ValueChanging") Is Nothing Then
        ' The path is built only when someone is listening, which avoids a GetPath call otherwise.
        Dim tPath As TreePath = Parent.GetPath(node)
        ' Passes the bound property name and the text as typed. The label is later set from that
        ' text, not from args.Value.
        boEsito = OnValueChanging(New TreePathEditFieldCancelEventArgs(tPath, DataPropertyName, objNewValue))
      End If

      Return boEsito
    End Function

    Protected Overridable Sub OnValueChanged(ByVal args As TreePathEventArgs)
      If Not Events("ValueChanged") Is Nothing Then
        RaiseEvent ValueChanged(Me, args)
      End If
    End Sub

    Protected Overridable Sub OnValueChanged(ByVal node As TreeNodeAdv)
      If Not Events("ValueChanged") Is Nothing Then
        ' As with ValueChanging, the path is computed only when a handler exists.
        Dim tPath As TreePath = Parent.GetPath(node)

        OnValueChanged(New TreePathEventArgs(tPath))
      End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub DisposeEditor(ByVal editor As Control)
      Dim txt As TextBoxBase = DirectCast(editor, TextBoxBase)

      ' Detaches the handlers added in CreateEditor so the discarded TextBox no longer calls back
      ' into this control.
      RemoveHandler txt.KeyDown, AddressOf txt_EditorKeyDown
      RemoveHandler txt.TextChanged, AddressOf txt_EditorTextChanged
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub DoApplyChanges(ByVal node As TreeNodeAdv, ByVal editor As Control)
      Dim txt As String = DirectCast(editor, TextBoxBase).Text

      ' Unchanged text raises neither event. Because of AndAlso, ValueChanging is raised only for
      ' a real change, and SetLabel runs only if no handler cancels.
      If GetLabel(node) <> txt AndAlso OnValueChanging(node, txt) Then
        SetLabel(node, txt)
        OnValueChanged(node)
      End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Protected Overrides Function CalculateEditorSize(ByVal context As EditorContext) As Size
      ' In column mode the editor fills the cell bounds.
      If Parent.UseColumns Then
        Return context.Bounds.Size
      Else
        Dim sz As Size = GetLabelSize(context.CurrentNode, context.DrawContext, sLabel)
        ' Otherwise the width is the label width plus one font height, with a floor of 30. For
        ' example, a 12 px label with a 13 px font gives 25, which is raised to 30.
        Return New Size(Math.Max(sz.Width + Font.Height, MIN_TEXT_BOX_WIDTH), sz.Height)
      End If
    End Function
    '--------------------------------------------------------------------------------------------------------------
    Protected Overrides Function CreateEditor(ByVal node As TreeNodeAdv) As Control
      Dim txt As New TextBox()

      txt.TextAlign = TextAlign
      txt.Text = GetLabel(node)
      txt.BorderStyle = BorderStyle.FixedSingle
      AddHandler txt.KeyDown, AddressOf txt_EditorKeyDown
      AddHandler txt.TextChanged, AddressOf txt_EditorTextChanged
      ' Seeds sLabel before the first size calculation, which measures it.
      sLabel = txt.Text
      txt.Font = System.Drawing.SystemFonts.MessageBoxFont
      ' Called last, so the library can apply its own settings over the ones made above.
      SetEditControlProperties(txt, node)

      Return txt
    End Function
    '--------------------------------------------------------------------------------------------------------------
    Public Overrides Sub KeyDown(ByVal args As KeyEventArgs)
      ' F2 starts an edit only when a node is current and editing is enabled, and marks the key as
      ' handled.
      If args.KeyCode = Keys.F2 AndAlso Not Parent.CurrentNode Is Nothing AndAlso EditEnabled Then
        args.Handled = True
        BeginEdit()
      End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Cut(ByVal editor As Control)
      DirectCast(editor, TextBoxBase).Cut()
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Copy(ByVal editor As Control)
      DirectCast(editor, TextBoxBase).Copy()
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Paste(ByVal editor As Control)
      DirectCast(editor, TextBoxBase).Paste()
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Delete(ByVal editor As Control)
      Dim txt As TextBoxBase = DirectCast(editor, TextBoxBase)
      ' With no selection a single character is removed at the caret. For example, with the caret
      ' at index 2 of "abcd" the text becomes "abd".
      Dim count As Integer = Math.Max(txt.SelectionLength, 1)
      Dim firstChar As Integer = txt.SelectionStart

      ' At the end of the text there is nothing after the caret, so nothing is deleted.
      If firstChar < txt.Text.Length Then
        txt.Text = txt.Text.Remove(firstChar, count)
        ' Assigning Text moves the caret, so it is put back at the deletion point.
        txt.SelectionStart = firstChar
      End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Private Sub txt_EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
      If e.KeyCode = Keys.Escape Then
        ' Escape ends the edit without asking for changes to be applied, while Enter below ends it
        ' with changes applied.
        EndEdit(False)
      ElseIf e.KeyCode = Keys.Enter Then
        EndEdit(True)
      End If
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Private Sub txt_EditorTextChanged(ByVal sender As Object, ByVal e As EventArgs)
      Dim txt As TextBoxBase = DirectCast(sender, TextBoxBase)
      sLabel = txt.Text
      ' The editor width follows the text as it grows or shrinks, through CalculateEditorSize.
      Parent.UpdateEditorBounds()
    End Sub
    '--------------------------------------------------------------------------------------------------------------

  End Class 'NodeRegularTextBox
  '============================================================================================================
End Namespace
