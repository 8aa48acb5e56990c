' Missing types of the first commit, written from their callers in this part (the translator form
' and the authorization control): a tool strip whose buttons act as tabs, one selected at a time.
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Tabs

    ''' <summary>A tab of a TabStrip.</summary>
    Public Class TabStripButton
        Inherits ToolStripButton

        Private boIsSelected As Boolean
        Private clrHotText As Color = SystemColors.ControlText
        Private clrSelectedText As Color = SystemColors.ControlText
        Private fntSelected As Font
        Private fntNormal As Font
        Private clrNormal As Color

        Public Property IsSelected As Boolean
            Get
                Return boIsSelected
            End Get
            Set(value As Boolean)
                boIsSelected = value
                Me.Checked = value
                priShowState()
            End Set
        End Property

        Public Property HotTextColor As Color
            Get
                Return clrHotText
            End Get
            Set(value As Color)
                clrHotText = value
                priShowState()
            End Set
        End Property

        Public Property SelectedTextColor As Color
            Get
                Return clrSelectedText
            End Get
            Set(value As Color)
                clrSelectedText = value
                priShowState()
            End Set
        End Property

        Public Property SelectedFont As Font
            Get
                Return fntSelected
            End Get
            Set(value As Font)
                fntSelected = value
                priShowState()
            End Set
        End Property

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            priShowState()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            priShowState()
        End Sub

        ' The font and colour of the tab's state are set when the state changes, not while the tab paints: set
        ' there, each of them repaints the tab, and the painting never ends.
        Private Sub priShowState()
            If fntNormal Is Nothing Then
                fntNormal = Me.Font
                clrNormal = Me.ForeColor
            End If
            Me.Font = If(boIsSelected AndAlso fntSelected IsNot Nothing, fntSelected, fntNormal)
            Me.ForeColor = If(boIsSelected, clrSelectedText, If(Me.Selected, clrHotText, clrNormal))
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
