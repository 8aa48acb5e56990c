' Missing types of the first commit, written from their callers in this part (the translator form
' and the authorization control): a tool strip whose buttons act as tabs, one selected at a time.
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Tabs

    ''' <summary>A tab of a TabStrip.</summary>
    Public Class TabStripButton
        Inherits ToolStripButton

        Private boIsSelected As Boolean
        Private boHot As Boolean
        Private fntSelected As Font

        Public Property IsSelected As Boolean
            Get
                Return boIsSelected
            End Get
            Set(value As Boolean)
                boIsSelected = value
                Me.Checked = value
                Me.priApplyLook()
            End Set
        End Property

        Public Property HotTextColor As Color = SystemColors.ControlText
        Public Property SelectedTextColor As Color = SystemColors.ControlText

        Public Property SelectedFont As Font
            Get
                Return fntSelected
            End Get
            Set(value As Font)
                fntSelected = value
                Me.priApplyLook()
            End Set
        End Property

        ''' <summary>
        ''' The selected tab takes SelectedFont and SelectedTextColor, the one under the mouse HotTextColor. They are
        ''' set when the state changes, not while painting: a new font lays the strip out, which paints it again.
        ''' </summary>
        Private Sub priApplyLook()
            Me.Font = If(boIsSelected, fntSelected, Nothing)
            Me.ForeColor = If(boIsSelected, SelectedTextColor, If(boHot, HotTextColor, Color.Empty))
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            boHot = True
            Me.priApplyLook()
            MyBase.OnMouseEnter(e)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            boHot = False
            Me.priApplyLook()
            MyBase.OnMouseLeave(e)
        End Sub
    End Class

    ''' <summary>A strip of TabStripButton tabs; clicking one selects it and raises SelectedTabChanged.</summary>
    Public Class TabStrip
        Inherits ToolStrip

        Private tabSelected As TabStripButton

        Public Event SelectedTabChanged As EventHandler(Of SelectedTabChangedEventArgs)

        Public Sub New()
            MyBase.New()
            Me.GripStyle = ToolStripGripStyle.Hidden
        End Sub

        ''' <summary>How the strip is painted; Custom keeps the renderer given to it.</summary>
        Public Property RenderStyle As ToolStripRenderMode
            Get
                Return Me.RenderMode
            End Get
            Set(value As ToolStripRenderMode)
                If value <> ToolStripRenderMode.Custom Then Me.RenderMode = value
            End Set
        End Property

        ''' <summary>Puts the tabs below the content instead of above (only the dock side changes).</summary>
        <DefaultValue(False)>
        Public Property FlipButtons As Boolean

        <DefaultValue(True)>
        Public Property UseVisualStyles As Boolean = True

        Public Property SelectedTab As TabStripButton
            Get
                Return tabSelected
            End Get
            Set(value As TabStripButton)
                If value Is tabSelected Then Return
                tabSelected = value
                For Each itm As ToolStripItem In Me.Items
                    Dim tab As TabStripButton = TryCast(itm, TabStripButton)
                    If tab IsNot Nothing Then tab.IsSelected = tab Is value
                Next
                OnSelectedTabChanged(New SelectedTabChangedEventArgs(value))
            End Set
        End Property

        Protected Overridable Sub OnSelectedTabChanged(ByVal e As SelectedTabChangedEventArgs)
            RaiseEvent SelectedTabChanged(Me, e)
        End Sub

        Protected Overrides Sub OnItemClicked(ByVal e As ToolStripItemClickedEventArgs)
            Dim tab As TabStripButton = TryCast(e.ClickedItem, TabStripButton)
            If tab IsNot Nothing Then Me.SelectedTab = tab
            MyBase.OnItemClicked(e)
        End Sub
    End Class

End Namespace
