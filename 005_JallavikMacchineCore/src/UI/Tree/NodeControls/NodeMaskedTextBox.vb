' Edits a node's text label in place with a plain TextBox. F2 on the current node starts editing,
' Enter applies and Escape cancels. When the edit is applied and the text differs, the cancelable
' ValueChanging carries the path, DataPropertyName and new text, then SetLabel stores the text and
' ValueChanged follows. As the user types, TextChanged updates sLabel and asks the tree to
' recompute the editor bounds, so CalculateEditorSize can widen the box to fit. Clipboard and
' delete commands act directly on the editor created here.
Imports System.Drawing
Imports System.Windows.Forms

Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports Jallavik.Macchine.Core.UI.Tree.Events


Namespace UI.Tree.NodeControls

Public Class NodeMaskedTextBox
    Inherits BaseTextControl

    ''' <summary>
    ''' Lower bound, in pixels, on the editor width when the tree does not use columns.
    ''' </summary>
    Const MIN_TEXT_BOX_WIDTH As Integer = 30
    ''' <summary>
    ''' Current editor text. It is seeded in CreateEditor and refreshed on every keystroke so
    ''' CalculateEditorSize can measure it.
    ''' </summary>
    Private sLabel As String
    Private sEditorMask As String = "#"

#Region "Events"

    ''' <summary>
    ''' Handlers are kept in Events under the key "ValueChanging", which OnValueChanging checks
    ''' before building any arguments.
    ''' </summary>
    Public Shadows Custom Event ValueChanging As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs)
        AddHandler(ByVal value As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
            Dim handlers As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs) = _
                CType(Me.Events("ValueChanging"), NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
            If handlers Is Nothing Then
                Me.Events.AddHandler("ValueChanging", value)
            Else
                Me.Events("ValueChanging") = [Delegate].Combine(handlers, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
            Dim handlers As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs) = _
                CType(Me.Events("ValueChanging"), NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
            If handlers Is Nothing Then
                Me.Events.RemoveHandler("ValueChanging", value)
            Else
                Me.Events("ValueChanging") = [Delegate].Remove(handlers, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As InteractiveControl, ByVal e As TreePathEditFieldCancelEventArgs)
            Dim handlers As NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs) = _
                CType(Me.Events("ValueChanging"), NodeControlCancelEventHandler(Of TreePathEditFieldCancelEventArgs))
            If handlers IsNot Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True when there are no subscribers or when no handler left Cancel set; False blocks
    ''' the label update.
    ''' </summary>
    Protected Overridable Function OnValueChanging(args As TreePathEditFieldCancelEventArgs) As Boolean
        Dim retval As Boolean = True

        If Not Me.Events("ValueChanging") Is Nothing Then
            RaiseEvent ValueChanging(Me, args)
            retval = Not args.Cancel
        End If
        Return retval
    End Function

    ''' <summary>
    ''' The path and event arguments are built only if a subscriber exists. The args carry
    ''' DataPropertyName and the proposed value.
    ''' </summary>
    Protected Overridable Function OnValueChanging(ByVal node As TreeNodeAdv, objNewValue As Object) As Boolean
        Dim retval As Boolean = True

        If Not Me.Events("ValueChanging") Is Nothing Then

            Dim path As TreePath = Me.Parent.GetPath(node)
            retval = OnValueChanging(New TreePathEditFieldCancelEventArgs(path, MyBase.DataPropertyName, objNewValue))
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Stored in Events under the key "ValueChanged", in the same way as ValueChanging.
    ''' </summary>
    Public Shadows Custom Event ValueChanged As EventHandler(Of TreePathEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim handlers As EventHandler(Of TreePathEventArgs) = _
                CType(Me.Events("ValueChanged"), EventHandler(Of TreePathEventArgs))
            If handlers Is Nothing Then
                Me.Events.AddHandler("ValueChanged", value)
            Else
                Me.Events("ValueChanged") = [Delegate].Combine(handlers, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim handlers As EventHandler(Of TreePathEventArgs) = _
                CType(Me.Events("ValueChanged"), EventHandler(Of TreePathEventArgs))
            If handlers Is Nothing Then
                Me.Events.RemoveHandler("ValueChanged", value)
            Else
                Me.Events("ValueChanged") = [Delegate].Remove(handlers, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreePathEventArgs)
            Dim handlers As EventHandler(Of TreePathEventArgs) = _
                CType(Me.Events("ValueChanged"), EventHandler(Of TreePathEventArgs))
            If handlers IsNot Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnValueChanged(args As TreePathEventArgs)
        If Not Me.Events("ValueChanged") Is Nothing Then
            RaiseEvent ValueChanged(Me, args)
        End If
    End Sub

    ''' <summary>
    ''' The node's path is resolved only when someone listens.
    ''' </summary>
    Protected Overridable Sub OnValueChanged(node As TreeNodeAdv)
        If Not Me.Events("ValueChanged") Is Nothing Then
            Dim path As TreePath = Me.Parent.GetPath(node)
            OnValueChanged(New TreePathEventArgs(path))
        End If
    End Sub

#End Region


    Public Property EditorMask() As String
        Get
            Return sEditorMask
        End Get
        Set(ByVal value As String)
            sEditorMask = value
        End Set
    End Property

#Region "Edit"

    ''' <summary>
    ''' Unhooks the two handlers that CreateEditor attached; the cast expects the TextBox that
    ''' CreateEditor returned.
    ''' </summary>
    Protected Overrides Sub DisposeEditor(editor As Control)
        Dim txtEditor As TextBoxBase = CType(editor, TextBoxBase)
        RemoveHandler txtEditor.KeyDown, AddressOf txt_EditorKeyDown
        RemoveHandler txtEditor.TextChanged, AddressOf txt_EditorTextChanged
    End Sub

    ''' <summary>
    ''' No events are raised when the text is unchanged; for example, a label "12" left as "12" does
    ''' nothing. Otherwise ValueChanging can veto the change before SetLabel runs.
    ''' </summary>
    Protected Overrides Sub DoApplyChanges(node As TreeNodeAdv, editor As Control)
        Dim txtEditor As TextBoxBase = CType(editor, TextBoxBase)
        Dim sNewValue As String = txtEditor.Text
        If Not (Me.GetLabel(node) = sNewValue) Then
            If (OnValueChanging(node, sNewValue)) Then

                Me.SetLabel(node, sNewValue)
                OnValueChanged(node)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With columns the editor fills the cell. Otherwise its width is the measured text width plus
    ''' one font height, at least 30. For example, text measuring 10 px with a 13 px font gives
    ''' Max(23, 30) = 30.
    ''' </summary>
    Protected Overrides Function CalculateEditorSize(context As EditorContext) As Size
        If Parent.UseColumns Then
            Return context.Bounds.Size
        Else
            Dim sizeEditor As Size = MyBase.GetLabelSize(context.CurrentNode, context.DrawContext, sLabel)
            Dim iTextboxWidth As Integer = Math.Max(sizeEditor.Width + Me.Font.Height, MIN_TEXT_BOX_WIDTH)
            Return New Size(iTextboxWidth, sizeEditor.Height)
        End If
    End Function

    ''' <summary>
    ''' The editor starts with the node's current label, and sLabel is seeded from it so the first
    ''' size calculation measures that text.
    ''' </summary>
    Protected Overrides Function CreateEditor(node As TreeNodeAdv) As Control
        Dim txtEditor As TextBox = New TextBox()
        txtEditor.TextAlign = Me.TextAlign
        txtEditor.Text = MyBase.GetLabel(node)
        txtEditor.BorderStyle = BorderStyle.FixedSingle

        AddHandler txtEditor.KeyDown, AddressOf txt_EditorKeyDown
        AddHandler txtEditor.TextChanged, AddressOf txt_EditorTextChanged

        sLabel = txtEditor.Text
        txtEditor.Font = SystemFonts.MessageBoxFont

        ' Call SetEditControlProperties in order to set Font
        ' according to DrawContext passed by Parent.DrawContext
        SetEditControlProperties(txtEditor, node)

        Return txtEditor
    End Function

#End Region

#Region "Key Down"

    Public Overrides Sub KeyDown(args As KeyEventArgs)
        ' F2 starts editing only when there is a current node and editing is enabled; otherwise
        ' the key is left for the tree.
        If args.KeyCode = Keys.F2 AndAlso Not Me.Parent.CurrentNode Is Nothing AndAlso EditEnabled Then
            args.Handled = True

            MyBase.BeginEdit()
        End If
    End Sub

#End Region

#Region "Clipboard"

    Public Overrides Sub Cut(editor As Control)
        Dim txtEditor As TextBoxBase = CType(editor, TextBoxBase)
        txtEditor.Cut()
    End Sub

    Public Overrides Sub Copy(editor As Control)
        Dim txtEditor As TextBoxBase = CType(editor, TextBoxBase)
        txtEditor.Copy()
    End Sub

    Public Overrides Sub Paste(editor As Control)
        Dim txtEditor As TextBoxBase = CType(editor, TextBoxBase)
        txtEditor.Paste()
    End Sub

    ''' <summary>
    ''' Deletes the selection or, with nothing selected, the single character after the caret, then
    ''' puts the caret back at the start. For example, "abc" with the caret at 1 becomes "ac". At
    ''' the end of the text nothing happens.
    ''' </summary>
    Public Overrides Sub Delete(editor As Control)
        Dim txtEditor As TextBoxBase = CType(editor, TextBoxBase)
        Dim len As Integer = Math.Max(txtEditor.SelectionLength, 1)
        Dim start As Integer = txtEditor.SelectionStart

        If start < txtEditor.Text.Length Then
            txtEditor.Text = txtEditor.Text.Remove(start, len)
            txtEditor.SelectionStart = start
        End If
    End Sub

#End Region

#Region "txt_Editor"

    ''' <summary>
    ''' EndEdit(False) discards the typed text and EndEdit(True) applies it through DoApplyChanges.
    ''' </summary>
    Private Sub txt_EditorKeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.[Escape] Then
            EndEdit(False)
        ElseIf e.KeyCode = Keys.Enter Then
            EndEdit(True)
        End If
    End Sub

    ''' <summary>
    ''' Keeps sLabel in step with the editor and makes the tree re-run CalculateEditorSize, so the
    ''' box resizes while typing.
    ''' </summary>
    Private Sub txt_EditorTextChanged(sender As Object, e As EventArgs)
        Dim txt As TextBoxBase = CType(sender, TextBoxBase)
        sLabel = txt.Text
        Parent.UpdateEditorBounds()
    End Sub

#End Region


    Public Sub New()

    End Sub

End Class

End Namespace
