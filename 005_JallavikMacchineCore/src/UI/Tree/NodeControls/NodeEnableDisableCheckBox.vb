' Draws and toggles a tree-cell check box whose bound value may be an enEnableDisableCheckState, a
' WinForms CheckState or a Boolean. proGetCheckState turns whatever the node holds into the enum,
' and both Draw and the input handlers work from that result. A left click on the glyph or Space
' on the current node asks proGetNewCheckState for the next state. proSetCheckState then raises
' the cancelable CheckStateChanging, writes the value in the bound property's type and raises
' CheckStateChanged. The locked and disabled states never advance, because proGetNewCheckState
' hands them back unchanged. Subscribers of both events are kept in the inherited Events list
' under string keys, which the On… methods test before doing any work.
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Macchine.Core.UI.Tree.Events

Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls
Imports System.Windows.Forms.VisualStyles
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.EasyRender

Namespace UI.Tree.NodeControls

''' <summary>
'''  Nodecontrol to deal with a CheckBox with Enable/Disable 
'''  state (instead of Checked/Unchecked).
''' </summary>
''' <remarks></remarks>
Public Class NodeEnableDisableCheckBox
    Inherits InteractiveControl

    ''' <summary>
    ''' Glyph width and height in pixels. MeasureSize always reports it, and the visual-style path
    ''' draws into a square of this size, while a themed image is drawn at its own size.
    ''' </summary>
    Public Const IMAGESIZE As Integer = 16
    ''' <summary>
    ''' Backing field for ThreeState. When True, CheckedExplicit cycles on to Indeterminate instead
    ''' of back to UncheckedExplicit.
    ''' </summary>
    Private boThreeState As Boolean


#Region "Events"

    ''' <summary>
    ''' Handlers are stored in Events under the key "CheckStateChanging", so OnCheckStateChanging
    ''' can tell whether anyone listens by reading that same key. The first subscriber is added
    ''' through Events.AddHandler and later ones are merged with Delegate.Combine.
    ''' </summary>
    Public Shadows Custom Event CheckStateChanging As NodeControlCancelEventHandler(Of TreePathCancelEventArgs)
        AddHandler(ByVal value As NodeControlCancelEventHandler(Of TreePathCancelEventArgs))
            Dim handlers As NodeControlCancelEventHandler(Of TreePathCancelEventArgs) = _
                CType(Me.Events("CheckStateChanging"), NodeControlCancelEventHandler(Of TreePathCancelEventArgs))
            If handlers Is Nothing Then
                Me.Events.AddHandler("CheckStateChanging", value)
            Else
                Me.Events("CheckStateChanging") = [Delegate].Combine(handlers, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As NodeControlCancelEventHandler(Of TreePathCancelEventArgs))
            Dim handlers As NodeControlCancelEventHandler(Of TreePathCancelEventArgs) = _
                CType(Me.Events("CheckStateChanging"), NodeControlCancelEventHandler(Of TreePathCancelEventArgs))
            If handlers Is Nothing Then
                Me.Events.RemoveHandler("CheckStateChanging", value)
            Else
                Me.Events("CheckStateChanging") = [Delegate].Remove(handlers, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As InteractiveControl, ByVal e As TreePathCancelEventArgs)
            Dim handlers As NodeControlCancelEventHandler(Of TreePathCancelEventArgs) = _
                CType(Me.Events("CheckStateChanging"), NodeControlCancelEventHandler(Of TreePathCancelEventArgs))
            If handlers IsNot Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Returns True when there are no subscribers or when Cancel is still False after every handler
    ''' has run on the shared args; False vetoes the change.
    ''' </summary>
    Protected Overridable Function OnCheckStateChanging(ByVal args As TreePathCancelEventArgs) As Boolean
        Dim retval As Boolean = True

        If Not Me.Events("CheckStateChanging") Is Nothing Then
            RaiseEvent CheckStateChanging(Me, args)

            retval = Not args.Cancel
        End If
        Return retval
    End Function

    ''' <summary>
    ''' The TreePath is built only when a subscriber exists, so an unobserved change costs no
    ''' GetPath lookup.
    ''' </summary>
    Protected Overridable Function OnCheckStateChanging(ByVal node As TreeNodeAdv) As Boolean
        Dim retval As Boolean = True

        If Not Me.Events("CheckStateChanging") Is Nothing Then

            Dim path As TreePath = Me.Parent.GetPath(node)
            retval = OnCheckStateChanging(New TreePathCancelEventArgs(path))
        End If
        Return retval
    End Function


    ''' <summary>
    ''' Uses the same key-based storage as CheckStateChanging, under the key "CheckStateChanged".
    ''' </summary>
    Public Shadows Custom Event CheckStateChanged As EventHandler(Of TreePathEventArgs)
        AddHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim handlers As EventHandler(Of TreePathEventArgs) = _
                CType(Me.Events("CheckStateChanged"), EventHandler(Of TreePathEventArgs))
            If handlers Is Nothing Then
                Me.Events.AddHandler("CheckStateChanged", value)
            Else
                Me.Events("CheckStateChanged") = [Delegate].Combine(handlers, value)
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of TreePathEventArgs))
            Dim handlers As EventHandler(Of TreePathEventArgs) = _
                CType(Me.Events("CheckStateChanged"), EventHandler(Of TreePathEventArgs))
            If handlers Is Nothing Then
                Me.Events.RemoveHandler("CheckStateChanged", value)
            Else
                Me.Events("CheckStateChanged") = [Delegate].Remove(handlers, value)
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreePathEventArgs)
            Dim handlers As EventHandler(Of TreePathEventArgs) = _
                CType(Me.Events("CheckStateChanged"), EventHandler(Of TreePathEventArgs))
            If handlers IsNot Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    Protected Overridable Sub OnCheckStateChanged(args As TreePathEventArgs)
        If Not Me.Events("CheckStateChanged") Is Nothing Then
            RaiseEvent CheckStateChanged(Me, args)
        End If
    End Sub

    ''' <summary>
    ''' Like the cancelable overload, this resolves the node's path only when someone is listening.
    ''' </summary>
    Protected Overridable Sub OnCheckStateChanged(node As TreeNodeAdv)
        If Not Me.Events("CheckStateChanged") Is Nothing Then

            Dim path As TreePath = Me.Parent.GetPath(node)
            OnCheckStateChanged(New TreePathEventArgs(path))
        End If
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' The attribute only tells the designer which value to leave unserialized; the field already
    ''' starts as False.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)> _
    Public Property ThreeState() As Boolean
        Get
            Return boThreeState
        End Get
        Set(ByVal value As Boolean)
            boThreeState = value
        End Set
    End Property

#End Region

#Region "Draw"

    Public Overrides Sub Draw(node As Aga.Controls.Tree.TreeNodeAdv, context As Aga.Controls.Tree.DrawContext)
        Dim eCheckState As enEnableDisableCheckState = proGetCheckState(node)
        ' Without visual styles the glyph comes from the application theme manager. If there is no
        ' manager, or it returns no image for the state, the cell is left blank.
        If Not Application.RenderWithVisualStyles Then
            Dim img As Image = Nothing

            If Not BaseApp.Current.ThemeMan Is Nothing Then

                ' Each state is compared in turn, and at most one of these tests can match, so img
                ' ends up holding the image for the current state or stays Nothing.
                If eCheckState = enEnableDisableCheckState.IndeterminateDisabled Then img = BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.MixedDisabled)
                If eCheckState = enEnableDisableCheckState.LockedCheckedImplicit Then img = BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.CheckedDisabled)
                If eCheckState = enEnableDisableCheckState.LockedUncheckedImplicit Then img = BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.UncheckedDisabled)
                If eCheckState = enEnableDisableCheckState.CheckedExplicit Then img = BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.CheckedNormal)
                If eCheckState = enEnableDisableCheckState.UncheckedExplicit Then img = BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.UncheckedNormal)
                If eCheckState = enEnableDisableCheckState.Indeterminate Then img = BaseApp.Current.ThemeMan.ApplicationImage(ApplicationUIElement.MixedNormal)
            End If
            If Not img Is Nothing Then
                Dim rectBounds As Rectangle = GetBounds(node, context)

                ' The image is drawn at its natural size at the top-left of the cell bounds.
                context.Graphics.DrawImage(img, rectBounds.Location)
            End If
        Else
            ' A state that none of the branches below names leaves renderer as Nothing, so nothing
            ' is drawn.
            Dim renderer As VisualStyleRenderer = Nothing
            If eCheckState = enEnableDisableCheckState.IndeterminateDisabled Then
                renderer = New VisualStyleRenderer(VisualStyleElement.Button.CheckBox.MixedDisabled)
            ElseIf eCheckState = enEnableDisableCheckState.LockedCheckedImplicit Then
                renderer = New VisualStyleRenderer(VisualStyleElement.Button.CheckBox.CheckedDisabled)
            ElseIf eCheckState = enEnableDisableCheckState.LockedUncheckedImplicit Then
                renderer = New VisualStyleRenderer(VisualStyleElement.Button.CheckBox.UncheckedDisabled)
            ElseIf eCheckState = enEnableDisableCheckState.CheckedExplicit Then
                renderer = New VisualStyleRenderer(VisualStyleElement.Button.CheckBox.CheckedNormal)
            ElseIf eCheckState = enEnableDisableCheckState.UncheckedExplicit Then
                renderer = New VisualStyleRenderer(VisualStyleElement.Button.CheckBox.UncheckedNormal)
            ElseIf eCheckState = enEnableDisableCheckState.Indeterminate Then
                renderer = New VisualStyleRenderer(VisualStyleElement.Button.CheckBox.MixedNormal)
            End If

            If Not renderer Is Nothing Then

                Dim rectBounds As Rectangle = GetBounds(node, context)

                ' The glyph always fills a 16×16 square anchored at the cell's top-left corner,
                ' whatever the cell size.
                Dim rectImagePos As New Rectangle(rectBounds.X, rectBounds.Y, IMAGESIZE, IMAGESIZE)
                renderer.DrawBackground(context.Graphics, rectImagePos)
            End If
        End If
    End Sub

    Public Overrides Function MeasureSize(ByVal node As Aga.Controls.Tree.TreeNodeAdv, _
        ByVal context As Aga.Controls.Tree.DrawContext) As System.Drawing.Size
        Return New Size(IMAGESIZE, IMAGESIZE)
    End Function

#End Region


#Region "Mouse Hit"

    ''' <summary>
    ''' A toggle happens only for a left click on a node whose editing is enabled and which lands
    ''' inside the glyph bounds.
    ''' </summary>
    Public Overrides Sub MouseDown(args As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs)
        If (args.Button = MouseButtons.Left AndAlso IsEditEnabled(args.Node)) Then
            ' A fresh DrawContext with only Bounds set is enough for GetBounds to produce the
            ' rectangle used for hit-testing.
            Dim context As New Aga.Controls.Tree.DrawContext
            context.Bounds = args.ControlBounds

            If GetBounds(args.Node, context).Contains(args.ViewLocation) Then
                Dim eOldCheckState As enEnableDisableCheckState = proGetCheckState(args.Node)
                Dim eNewCheckState As enEnableDisableCheckState = proGetNewCheckState(eOldCheckState)

                ' For the locked and disabled states the new state equals the old one, so the
                ' click is left unhandled and nothing is written.
                If eOldCheckState <> eNewCheckState Then
                    proSetCheckState(args.Node, eNewCheckState)
                    Me.Parent.Invalidate(False)
                    ' Handled is set even when a CheckStateChanging handler vetoed the write
                    ' inside proSetCheckState.
                    args.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every double click is marked handled, so a fast second click on this control is not passed
    ''' on to the tree's own double-click processing.
    ''' </summary>
    Public Overrides Sub MouseDoubleClick(args As Aga.Controls.Tree.TreeNodeAdvMouseEventArgs)
        args.Handled = True
    End Sub

#End Region

#Region "Key Down"

    Public Overrides Sub KeyDown(ByVal args As System.Windows.Forms.KeyEventArgs)
        ' EditEnabled gates the control as a whole, and IsEditEnabled below then gates the
        ' individual node.
        If args.KeyCode = Keys.Space AndAlso EditEnabled Then
            Try
                Dim CurrentNode As Aga.Controls.Tree.TreeNodeAdv = Me.Parent.CurrentNode
                If Not CurrentNode Is Nothing AndAlso IsEditEnabled(CurrentNode) Then
                    Dim eOldCheckState As enEnableDisableCheckState = proGetCheckState(CurrentNode)
                    Dim eNewCheckState As enEnableDisableCheckState = proGetNewCheckState(eOldCheckState)

                    If eOldCheckState <> eNewCheckState Then
                        ' BeginUpdate and EndUpdate bracket the write so the tree repaints once
                        ' afterwards. The Finally block ensures EndUpdate runs even if a handler
                        ' throws.
                        Me.Parent.BeginUpdate()
                        Try
                            proSetCheckState(CurrentNode, eNewCheckState)
                        Finally
                            Me.Parent.EndUpdate()
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' The key is marked consumed before the exception is rethrown to the caller.
                args.Handled = True
                Throw
            End Try
            ' Space is consumed whenever editing is enabled, even when there is no current node or
            ' the state did not change.
            args.Handled = True
        End If
    End Sub

#End Region

#Region "Process"

    ''' <summary>
    ''' Normalizes the bound value to the enum. For example, Boolean True gives CheckedExplicit,
    ''' CheckState.Indeterminate gives Indeterminate, and Nothing or any other type gives
    ''' UncheckedExplicit. A locked or disabled state can only come from a value already stored as
    ''' the enum.
    ''' </summary>
    Protected Overridable Function proGetCheckState(ByVal node As Aga.Controls.Tree.TreeNodeAdv) As enEnableDisableCheckState
        Dim result As enEnableDisableCheckState
        Dim value As Object = GetValue(node)

        If value Is Nothing Then
            result = enEnableDisableCheckState.UncheckedExplicit
        ElseIf TypeOf value Is enEnableDisableCheckState Then
            result = CType(value, enEnableDisableCheckState)
        Else
            If TypeOf value Is CheckState Then
                Select Case CType(value, CheckState)
                    Case CheckState.Checked
                        result = enEnableDisableCheckState.CheckedExplicit
                    Case CheckState.Indeterminate
                        result = enEnableDisableCheckState.Indeterminate
                    Case Else
                        result = enEnableDisableCheckState.UncheckedExplicit
                End Select
            ElseIf TypeOf value Is Boolean Then
                result = If(CBool(value), enEnableDisableCheckState.CheckedExplicit, enEnableDisableCheckState.UncheckedExplicit)
            Else
                result = enEnableDisableCheckState.UncheckedExplicit
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Nothing is written unless CheckStateChanging was not canceled. In VirtualMode the enum is
    ''' stored as is; otherwise it is converted to the bound property's type. For any other property
    ''' type nothing is stored and CheckStateChanged is not raised, even though CheckStateChanging
    ''' already was.
    ''' </summary>
    Protected Overridable Sub proSetCheckState(ByVal node As Aga.Controls.Tree.TreeNodeAdv, ByVal newValue As enEnableDisableCheckState)
        If OnCheckStateChanging(node) Then
            If Me.VirtualMode Then
                SetValue(node, newValue)
                OnCheckStateChanged(node)
            Else
                Dim propType As Type = GetPropertyType(node)

                If propType Is GetType(enEnableDisableCheckState) Then
                    SetValue(node, newValue)

                    OnCheckStateChanged(node)
                ElseIf propType Is GetType(CheckState) Then
                    Dim eValue As CheckState = CheckState.Unchecked

                    ' The disabled variants collapse onto their plain CheckState. For example,
                    ' LockedCheckedImplicit is stored as Checked.
                    If newValue = enEnableDisableCheckState.LockedCheckedImplicit Or newValue = enEnableDisableCheckState.CheckedExplicit Then
                        eValue = CheckState.Checked
                    ElseIf newValue = enEnableDisableCheckState.IndeterminateDisabled Or newValue = enEnableDisableCheckState.Indeterminate Then
                        eValue = CheckState.Indeterminate
                    Else
                        eValue = CheckState.Unchecked
                    End If

                    SetValue(node, CType(eValue, Object))
                    OnCheckStateChanged(node)
                ElseIf propType Is GetType(Boolean) Then
                    ' Only CheckedExplicit and LockedCheckedImplicit store True. Indeterminate is stored as
                    ' False.
                    SetValue(node, CType((newValue = enEnableDisableCheckState.CheckedExplicit Or newValue = enEnableDisableCheckState.LockedCheckedImplicit), Object))
                    OnCheckStateChanged(node)
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Cycle: UncheckedExplicit → CheckedExplicit → Indeterminate (if ThreeState) →
    ''' UncheckedExplicit. Without ThreeState, CheckedExplicit goes straight back to
    ''' UncheckedExplicit. Every other state is returned unchanged, which makes it read-only to
    ''' mouse and keyboard.
    ''' </summary>
    Protected Overridable Function proGetNewCheckState(ByVal oldValue As enEnableDisableCheckState) As enEnableDisableCheckState
        If oldValue = enEnableDisableCheckState.Indeterminate Then
            Return enEnableDisableCheckState.UncheckedExplicit
        ElseIf oldValue = enEnableDisableCheckState.UncheckedExplicit Then
            Return enEnableDisableCheckState.CheckedExplicit
        ElseIf oldValue = enEnableDisableCheckState.CheckedExplicit Then
            Return If(ThreeState, enEnableDisableCheckState.Indeterminate, enEnableDisableCheckState.UncheckedExplicit)
        Else
            Return oldValue
        End If
    End Function

#End Region


#Region "New"
    Public Sub New()
        ' The parameterless constructor binds to an empty property name; DataPropertyName can be
        ' set afterwards.
        MyClass.New(String.Empty)
    End Sub

    Public Sub New(ByVal sPropertyNameNEW As String)
        MyBase.DataPropertyName = sPropertyNameNEW
        ' A zero left margin puts the glyph flush with the start of its cell.
        MyBase.LeftMargin = 0

    End Sub
#End Region

End Class
End Namespace
