' Stand-in for Aga.Controls.Tree (TreeViewAdv): a small working replacement written for this project.
' Node controls: the parts a TreeViewAdv row is made of (text, icons, check boxes, the expand button).
' Each one measures and draws itself for a node and may react to the mouse, the keyboard or editing.

Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms.VisualStyles

Namespace Aga.Controls.Tree.NodeControls

    ''' <summary>Drawing data of a node control that handlers of DrawText/DrawControl may change.</summary>
    Public Class DrawEventArgs
        Inherits EventArgs

        Public Sub New(ByVal node As TreeNodeAdv, ByVal control As NodeControl, ByVal context As DrawContext, ByVal text As String)
            Me.Node = node
            Me.Control = control
            Me.Context = context
            Me.Text = text
        End Sub

        Public ReadOnly Property Node As TreeNodeAdv
        Public ReadOnly Property Control As NodeControl
        Public ReadOnly Property Context As DrawContext
        Public Property Text As String
        Public Property TextColor As Color = Color.Empty
        Public Property BackgroundBrush As Brush
        Public Property Font As Font
    End Class

    ''' <summary>Where an editor is placed.</summary>
    Public Structure EditorContext
        Public Property CurrentNode As TreeNodeAdv
        Public Property Editor As Control
        Public Property Owner As NodeControl
        Public Property Bounds As Rectangle
        Public Property DrawContext As DrawContext
    End Structure

    ''' <summary>The base of all node controls.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public MustInherit Class NodeControl
        Inherits Component

        Private _parent As TreeViewAdv
        Private _parentColumn As TreeColumn

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property Parent As TreeViewAdv
            Get
                Return _parent
            End Get
        End Property

        Friend Sub SetParent(ByVal tree As TreeViewAdv)
            _parent = tree
        End Sub

        ''' <summary>The column the control is shown in (with UseColumns).</summary>
        Public Property ParentColumn As TreeColumn
            Get
                Return _parentColumn
            End Get
            Set(ByVal value As TreeColumn)
                _parentColumn = value
                If _parent IsNot Nothing Then _parent.FullUpdate()
            End Set
        End Property

        Public Property LeftMargin As Integer = 3
        Public Property VerticalAlign As VerticalAlignment = VerticalAlignment.Center

        Public MustOverride Function MeasureSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Size
        Public MustOverride Sub Draw(ByVal node As TreeNodeAdv, ByVal context As DrawContext)

        ''' <summary>Where the control draws inside context.Bounds.</summary>
        Protected Overridable Function GetBounds(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Rectangle
            ' LeftMargin is not applied here, and the width is the smaller of the measured and
            ' available widths; TreeViewAdv's GetBounds moves the rectangle right by LeftMargin
            ' and narrows it by the same amount.
            Dim r As Rectangle = context.Bounds
            Dim s As Size = MeasureSize(node, context)
            Dim w As Integer = Math.Min(s.Width, r.Width)
            Dim h As Integer = Math.Min(s.Height, r.Height)
            Dim y As Integer = r.Y
            Select Case Me.VerticalAlign
                Case VerticalAlignment.Center : y = r.Y + (r.Height - h) \ 2
                Case VerticalAlignment.Bottom : y = r.Bottom - h
            End Select
            Return New Rectangle(r.X, y, w, h)
        End Function

    End Class

    ''' <summary>A node control whose value is a property (DataPropertyName) of the node's model object.</summary>
    Public MustInherit Class BindableControl
        Inherits NodeControl

        Public Property DataPropertyName As String = String.Empty
        ''' <summary>Whether the value's type is left to the control (it is then not looked up).</summary>
        Public Property VirtualMode As Boolean
        ''' <summary>Typing in the tree jumps to the next node whose text starts so.</summary>
        Public Property IncrementalSearchEnabled As Boolean

        ''' <summary>
        ''' The value is always read from the property or public field named DataPropertyName and
        ''' VirtualMode is not consulted, whereas in TreeViewAdv virtual mode makes GetValue raise
        ''' ValueNeeded and SetValue raise ValuePushed instead of using the property.
        ''' </summary>
        Public Overridable Function GetValue(ByVal node As TreeNodeAdv) As Object
            If node Is Nothing OrElse node.Tag Is Nothing OrElse String.IsNullOrEmpty(Me.DataPropertyName) Then Return Nothing
            Dim tag As Object = node.Tag
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(tag).Find(Me.DataPropertyName, False)
            If pd IsNot Nothing Then Return pd.GetValue(tag)
            Dim fi As FieldInfo = tag.GetType().GetField(Me.DataPropertyName, BindingFlags.Public Or BindingFlags.Instance)
            If fi IsNot Nothing Then Return fi.GetValue(tag)
            Return Nothing
        End Function

        Public Overridable Sub SetValue(ByVal node As TreeNodeAdv, ByVal value As Object)
            If node Is Nothing OrElse node.Tag Is Nothing OrElse String.IsNullOrEmpty(Me.DataPropertyName) Then Return
            Dim tag As Object = node.Tag
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(tag).Find(Me.DataPropertyName, False)
            If pd IsNot Nothing Then
                If pd.IsReadOnly Then Throw New ArgumentException(String.Format("Property {0} is read only", Me.DataPropertyName))
                pd.SetValue(tag, ConvertValue(value, pd.PropertyType))
                Return
            End If
            Dim fi As FieldInfo = tag.GetType().GetField(Me.DataPropertyName, BindingFlags.Public Or BindingFlags.Instance)
            If fi IsNot Nothing Then fi.SetValue(tag, ConvertValue(value, fi.FieldType))
        End Sub

        ''' <summary>The type of the bound property, or Nothing.</summary>
        Public Function GetPropertyType(ByVal node As TreeNodeAdv) As Type
            If node Is Nothing OrElse node.Tag Is Nothing OrElse String.IsNullOrEmpty(Me.DataPropertyName) Then Return Nothing
            Dim pd As PropertyDescriptor = TypeDescriptor.GetProperties(node.Tag).Find(Me.DataPropertyName, False)
            If pd IsNot Nothing Then Return pd.PropertyType
            Dim fi As FieldInfo = node.Tag.GetType().GetField(Me.DataPropertyName, BindingFlags.Public Or BindingFlags.Instance)
            Return If(fi Is Nothing, Nothing, fi.FieldType)
        End Function

        Private Shared Function ConvertValue(ByVal value As Object, ByVal t As Type) As Object
            If value Is Nothing OrElse t.IsInstanceOfType(value) Then Return value
            Dim u As Type = If(Nullable.GetUnderlyingType(t), t)
            If u.IsEnum Then Return [Enum].ToObject(u, value)
            Return Convert.ChangeType(value, u)
        End Function

    End Class

    ''' <summary>A bindable control that reacts to the mouse and the keyboard.</summary>
    Public MustInherit Class InteractiveControl
        Inherits BindableControl

        Public Property EditEnabled As Boolean = True

        ''' <summary>Whether the node may be changed through this control.</summary>
        Protected Function IsEditEnabled(ByVal node As TreeNodeAdv) As Boolean
            Return Me.EditEnabled AndAlso node IsNot Nothing
        End Function

        Public Overridable Sub MouseDown(ByVal args As TreeNodeAdvMouseEventArgs)
        End Sub

        Public Overridable Sub MouseDoubleClick(ByVal args As TreeNodeAdvMouseEventArgs)
        End Sub

        Public Overridable Sub KeyDown(ByVal args As KeyEventArgs)
        End Sub

    End Class

    ''' <summary>An interactive control that edits a node's value in a WinForms editor placed over it.</summary>
    Public MustInherit Class EditableControl
        Inherits InteractiveControl

        Private _editor As Control
        Private _editNode As TreeNodeAdv

        Protected MustOverride Function CreateEditor(ByVal node As TreeNodeAdv) As Control
        Protected MustOverride Function CalculateEditorSize(ByVal context As EditorContext) As Size
        Protected MustOverride Sub DoApplyChanges(ByVal node As TreeNodeAdv, ByVal editor As Control)

        Protected Overridable Sub DisposeEditor(ByVal editor As Control)
        End Sub

        ''' <summary>Gives a new editor the look of the node.</summary>
        Protected Sub SetEditControlProperties(ByVal control As Control, ByVal node As TreeNodeAdv)
            If control Is Nothing OrElse Me.Parent Is Nothing Then Return
            control.BackColor = Me.Parent.BackColor
            control.ForeColor = Me.Parent.ForeColor
        End Sub

        ''' <summary>Opens the editor on the tree's current node.</summary>
        Public Sub BeginEdit()
            ' Editing starts only through this call or F2 in NodeTextBox; TreeViewAdv's
            ' EditableControl can also start it with a click on the selected node (EditOnClick),
            ' which this stub lacks.
            If Me.Parent Is Nothing OrElse Me.Parent.CurrentNode Is Nothing Then Return
            Dim node As TreeNodeAdv = Me.Parent.CurrentNode
            If Not IsEditEnabled(node) OrElse _editor IsNot Nothing Then Return
            Dim ed As Control = CreateEditor(node)
            If ed Is Nothing Then Return
            _editor = ed
            _editNode = node
            Me.Parent.DisplayEditor(ed, Me)
            AddHandler ed.Leave, AddressOf Editor_Leave
            ed.Focus()
        End Sub

        ''' <summary>Closes the editor, applying what it holds or not.</summary>
        Public Sub EndEdit(ByVal applyChanges As Boolean)
            Dim ed As Control = _editor
            Dim node As TreeNodeAdv = _editNode
            If ed Is Nothing Then Return
            _editor = Nothing
            _editNode = Nothing
            RemoveHandler ed.Leave, AddressOf Editor_Leave
            Try
                If applyChanges Then DoApplyChanges(node, ed)
            Finally
                DisposeEditor(ed)
                If Me.Parent IsNot Nothing Then Me.Parent.HideEditor(ed)
                ed.Dispose()
            End Try
        End Sub

        Private Sub Editor_Leave(ByVal sender As Object, ByVal e As EventArgs)
            EndEdit(True)
        End Sub

        ''' <summary>Size of the editor for the tree's layout.</summary>
        Friend Function GetEditorSize(ByVal context As EditorContext) As Size
            Return CalculateEditorSize(context)
        End Function

        Friend ReadOnly Property EditNode As TreeNodeAdv
            Get
                Return _editNode
            End Get
        End Property

        Public Overridable Sub Cut(ByVal editor As Control)
        End Sub

        Public Overridable Sub Copy(ByVal editor As Control)
        End Sub

        Public Overridable Sub Paste(ByVal editor As Control)
        End Sub

        Public Overridable Sub Delete(ByVal editor As Control)
        End Sub

    End Class

    ''' <summary>A control that shows a node's value as text.</summary>
    Public MustInherit Class BaseTextControl
        Inherits EditableControl

        Private _font As Font

        Public Property Font As Font
            Get
                If _font IsNot Nothing Then Return _font
                If Me.Parent IsNot Nothing Then Return Me.Parent.Font
                Return Control.DefaultFont
            End Get
            Set(ByVal value As Font)
                _font = value
            End Set
        End Property

        Public Property TextAlign As HorizontalAlignment = HorizontalAlignment.Left
        Public Property Trimming As StringTrimming = StringTrimming.None
        Public Property TrimMultiLine As Boolean

        ''' <summary>Lets a handler change the text and colours of a node before it is drawn.</summary>
        Public Event DrawText As EventHandler(Of DrawEventArgs)

        ''' <summary>The text of the node's value.</summary>
        Public Function GetLabel(ByVal node As TreeNodeAdv) As String
            Return FormatLabel(GetValue(node))
        End Function

        Public Sub SetLabel(ByVal node As TreeNodeAdv, ByVal value As String)
            SetValue(node, value)
        End Sub

        Protected Overridable Function FormatLabel(ByVal obj As Object) As String
            If obj Is Nothing OrElse TypeOf obj Is DBNull Then Return String.Empty
            Return obj.ToString()
        End Function

        Private Function GetFlags() As TextFormatFlags
            Dim f As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.PreserveGraphicsTranslateTransform
            If Me.TrimMultiLine OrElse Me.Trimming <> StringTrimming.None Then f = f Or TextFormatFlags.EndEllipsis
            Select Case Me.TextAlign
                Case HorizontalAlignment.Center : f = f Or TextFormatFlags.HorizontalCenter
                Case HorizontalAlignment.Right : f = f Or TextFormatFlags.Right
            End Select
            Select Case Me.VerticalAlign
                Case VerticalAlignment.Top : f = f Or TextFormatFlags.Top
                Case VerticalAlignment.Bottom : f = f Or TextFormatFlags.Bottom
                Case Else : f = f Or TextFormatFlags.VerticalCenter
            End Select
            Return f
        End Function

        Protected Function GetLabelSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Size
            Return GetLabelSize(node, context, GetLabel(node))
        End Function

        Protected Function GetLabelSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext, ByVal label As String) As Size
            Dim f As Font = If(context.Font, Me.Font)
            If String.IsNullOrEmpty(label) Then label = " "
            If Me.TrimMultiLine Then
                Dim i As Integer = label.IndexOfAny(New Char() {ChrW(13), ChrW(10)})
                If i >= 0 Then label = label.Substring(0, i) & "..."
            End If
            Dim s As Size = TextRenderer.MeasureText(label, f, New Size(Integer.MaxValue, Integer.MaxValue), TextFormatFlags.NoPrefix)
            Return New Size(s.Width + 2, s.Height)
        End Function

        Public Overrides Function MeasureSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Size
            Return GetLabelSize(node, context)
        End Function

        Public Overrides Sub Draw(ByVal node As TreeNodeAdv, ByVal context As DrawContext)
            If context.CurrentEditorOwner Is Me AndAlso Me.EditNode Is node Then Return
            Dim label As String = GetLabel(node)
            If Me.TrimMultiLine AndAlso label IsNot Nothing Then
                Dim i As Integer = label.IndexOfAny(New Char() {ChrW(13), ChrW(10)})
                If i >= 0 Then label = label.Substring(0, i) & "..."
            End If
            ' Selection only changes the text colour here, and the text fills context.Bounds;
            ' TreeViewAdv's text controls also paint a highlight behind the label and a focus
            ' rectangle, inside the bounds from GetBounds.
            Dim selected As Boolean = context.DrawSelection = DrawSelectionMode.Active
            Dim args As New DrawEventArgs(node, Me, context, label)
            args.Font = If(context.Font, Me.Font)
            If selected Then
                args.TextColor = SystemColors.HighlightText
            ElseIf Not context.Enabled Then
                args.TextColor = SystemColors.GrayText
            Else
                args.TextColor = If(Me.Parent Is Nothing, SystemColors.ControlText, Me.Parent.ForeColor)
            End If
            If Me.Parent IsNot Nothing Then Me.Parent.RaiseDrawControl(args)
            RaiseEvent DrawText(Me, args)
            Dim r As Rectangle = context.Bounds
            If args.BackgroundBrush IsNot Nothing Then context.Graphics.FillRectangle(args.BackgroundBrush, r)
            TextRenderer.DrawText(context.Graphics, args.Text, If(args.Font, Me.Font), r, args.TextColor, GetFlags())
        End Sub

    End Class

    ''' <summary>Text of a node, edited in a TextBox.</summary>
    Public Class NodeTextBox
        Inherits BaseTextControl

        Private Const MinTextBoxWidth As Integer = 30

        Protected Overrides Function CreateEditor(ByVal node As TreeNodeAdv) As Control
            Dim tb As New TextBox() With {.TextAlign = Me.TextAlign, .Text = GetLabel(node), .BorderStyle = BorderStyle.FixedSingle}
            AddHandler tb.KeyDown, AddressOf Editor_KeyDown
            SetEditControlProperties(tb, node)
            Return tb
        End Function

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.KeyCode = Keys.Escape Then
                e.Handled = True
                EndEdit(False)
            ElseIf e.KeyCode = Keys.Enter Then
                e.Handled = True
                EndEdit(True)
            End If
        End Sub

        Protected Overrides Sub DisposeEditor(ByVal editor As Control)
            RemoveHandler editor.KeyDown, AddressOf Editor_KeyDown
        End Sub

        Protected Overrides Function CalculateEditorSize(ByVal context As EditorContext) As Size
            If Me.Parent IsNot Nothing AndAlso Me.Parent.UseColumns Then Return context.Bounds.Size
            Dim s As Size = GetLabelSize(context.CurrentNode, context.DrawContext)
            Return New Size(Math.Max(s.Width + Me.Font.Height, MinTextBoxWidth), s.Height + 4)
        End Function

        Protected Overrides Sub DoApplyChanges(ByVal node As TreeNodeAdv, ByVal editor As Control)
            SetLabel(node, editor.Text)
        End Sub

        Public Overrides Sub KeyDown(ByVal args As KeyEventArgs)
            If args.KeyCode = Keys.F2 AndAlso Me.Parent IsNot Nothing AndAlso Me.Parent.CurrentNode IsNot Nothing AndAlso Me.EditEnabled Then
                args.Handled = True
                BeginEdit()
            End If
        End Sub

        Public Overrides Sub Cut(ByVal editor As Control)
            DirectCast(editor, TextBoxBase).Cut()
        End Sub

        Public Overrides Sub Copy(ByVal editor As Control)
            DirectCast(editor, TextBoxBase).Copy()
        End Sub

        Public Overrides Sub Paste(ByVal editor As Control)
            DirectCast(editor, TextBoxBase).Paste()
        End Sub

        Public Overrides Sub Delete(ByVal editor As Control)
            Dim tb As TextBoxBase = DirectCast(editor, TextBoxBase)
            Dim start As Integer = tb.SelectionStart
            If start < tb.Text.Length Then
                tb.Text = tb.Text.Remove(start, Math.Max(tb.SelectionLength, 1))
                tb.SelectionStart = start
            End If
        End Sub

    End Class

    ''' <summary>An image of the node: the value is an Image, or an index/key into the tree's ImageList.</summary>
    Public Class NodeIcon
        Inherits BindableControl

        Public Property ScaleMode As ImageScaleMode = ImageScaleMode.Clip

        Protected Overridable Function GetIcon(ByVal node As TreeNodeAdv) As Image
            ' TreeViewAdv's NodeIcon shows only an Image value; this one also accepts a key or
            ' index into the tree's ImageList, and an unknown key, an index out of range or a
            ' value that does not convert gives no image.
            Dim v As Object = GetValue(node)
            If TypeOf v Is Image Then Return DirectCast(v, Image)
            Dim il As ImageList = If(Me.Parent Is Nothing, Nothing, Me.Parent.ImageList)
            If il Is Nothing OrElse v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
            If TypeOf v Is String Then
                Dim k As String = DirectCast(v, String)
                Return If(il.Images.ContainsKey(k), il.Images(k), Nothing)
            End If
            Try
                Dim i As Integer = Convert.ToInt32(v)
                If i >= 0 AndAlso i < il.Images.Count Then Return il.Images(i)
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Public Overrides Function MeasureSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Size
            Dim img As Image = GetIcon(node)
            ' With no image this stub still reserves 16 by 16 pixels, where TreeViewAdv's NodeIcon
            ' measures as Size.Empty.
            If img Is Nothing Then Return New Size(16, 16)
            If Me.ScaleMode = ImageScaleMode.Clip OrElse Me.Parent Is Nothing Then Return img.Size
            Dim h As Integer = Math.Max(1, Me.Parent.RowHeight - 2)
            Select Case Me.ScaleMode
                Case ImageScaleMode.ScaleDown : If img.Height <= h Then Return img.Size
                Case ImageScaleMode.ScaleUp : If img.Height >= h Then Return img.Size
            End Select
            Return New Size(Math.Max(1, img.Width * h \ Math.Max(1, img.Height)), h)
        End Function

        Public Overrides Sub Draw(ByVal node As TreeNodeAdv, ByVal context As DrawContext)
            Dim img As Image = GetIcon(node)
            If img Is Nothing Then Return
            Dim r As Rectangle = GetBounds(node, context)
            If Me.ScaleMode = ImageScaleMode.Clip Then
                context.Graphics.DrawImage(img, New Rectangle(r.Location, img.Size), New Rectangle(0, 0, Math.Min(img.Width, r.Width), Math.Min(img.Height, r.Height)), GraphicsUnit.Pixel)
            Else
                context.Graphics.DrawImage(img, r)
            End If
        End Sub

    End Class

    ''' <summary>An icon that also tells leaves, open and closed branches apart when the node gives none.</summary>
    Public Class NodeStateIcon
        Inherits NodeIcon

        Public Overrides Function MeasureSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Size
            Return MyBase.MeasureSize(node, context)
        End Function

        Public Overrides Sub Draw(ByVal node As TreeNodeAdv, ByVal context As DrawContext)
            ' TreeViewAdv's NodeStateIcon falls back to its built-in leaf, opened and closed
            ' images (LeafImage, OpenedImage, ClosedImage); this stub has no such properties.
            If GetIcon(node) IsNot Nothing Then
                MyBase.Draw(node, context)
                Return
            End If
            ' No image: a plain glyph, a folder for a branch and a page for a leaf.
            Dim r As Rectangle = GetBounds(node, context)
            r.Inflate(-2, -2)
            If r.Width <= 2 OrElse r.Height <= 2 Then Return
            Dim g As Graphics = context.Graphics
            If node.IsLeaf Then
                g.FillRectangle(Brushes.White, r)
                g.DrawRectangle(Pens.Gray, r)
            Else
                Using b As New SolidBrush(If(node.IsExpanded, Color.FromArgb(255, 224, 140), Color.FromArgb(240, 200, 100)))
                    g.FillRectangle(b, r.X, r.Y + 2, r.Width, r.Height - 2)
                End Using
                g.DrawRectangle(Pens.DarkGoldenrod, r.X, r.Y + 2, r.Width, r.Height - 2)
                g.DrawLine(Pens.DarkGoldenrod, r.X, r.Y + 2, r.X + r.Width \ 2, r.Y + 2)
            End If
        End Sub

    End Class

    ''' <summary>The plus/minus button that expands and collapses a node.</summary>
    Public Class ExpandingIcon
        Inherits InteractiveControl

        Public Const ImageSize As Integer = 9
        Public Const Width As Integer = 16

        Public Sub New()
            Me.LeftMargin = 0
        End Sub

        Public Overrides Function MeasureSize(ByVal node As TreeNodeAdv, ByVal context As DrawContext) As Size
            Return New Size(Width, Width)
        End Function

        Public Overrides Sub Draw(ByVal node As TreeNodeAdv, ByVal context As DrawContext)
            If node.IsLeaf Then Return
            ' The button is always drawn as a plain box with lines; TreeViewAdv uses the
            ' visual-style tree glyph when visual styles are on.
            Dim b As Rectangle = context.Bounds
            Dim r As New Rectangle(b.X + (Math.Min(b.Width, Width) - ImageSize) \ 2, b.Y + (b.Height - ImageSize) \ 2, ImageSize - 1, ImageSize - 1)
            Dim g As Graphics = context.Graphics
            g.FillRectangle(Brushes.White, r)
            g.DrawRectangle(Pens.Gray, r)
            Dim cy As Integer = r.Y + r.Height \ 2
            Dim cx As Integer = r.X + r.Width \ 2
            g.DrawLine(Pens.Black, r.X + 2, cy, r.Right - 2, cy)
            If Not node.IsExpanded Then g.DrawLine(Pens.Black, cx, r.Y + 2, cx, r.Bottom - 2)
        End Sub

        Public Overrides Sub MouseDown(ByVal args As TreeNodeAdvMouseEventArgs)
            If args.Button = MouseButtons.Left AndAlso args.Node IsNot Nothing AndAlso Not args.Node.IsLeaf Then
                args.Node.IsExpanded = Not args.Node.IsExpanded
                args.Handled = True
            End If
        End Sub

        Public Overrides Sub MouseDoubleClick(ByVal args As TreeNodeAdvMouseEventArgs)
            args.Handled = True
        End Sub

    End Class

End Namespace
