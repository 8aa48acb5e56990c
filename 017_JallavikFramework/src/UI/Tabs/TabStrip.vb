' Used by the translator form
' and the authorization control: a tool strip whose buttons act as tabs, one selected at a time.
Imports System.ComponentModel

Namespace Jallavik.Framework.UI.Tabs

    ''' <summary>A tab of a TabStrip.</summary>
    Public Class TabStripButton
        Inherits ToolStripButton

        Private boIsSelected As Boolean

        Public Property IsSelected As Boolean
            Get
                Return boIsSelected
            End Get
            Set(value As Boolean)
                boIsSelected = value
                Me.Checked = value
                Me.Invalidate()
            End Set
        End Property

        Public Property HotTextColor As Color = SystemColors.ControlText
        Public Property SelectedTextColor As Color = SystemColors.ControlText
        Public Property SelectedFont As Font

        Private fntNormal As Font
        Private clrNormal As Color

        ''' <summary>
        ''' Paints in the font and colour of the tab's state. They are set only when the state changes: setting the
        ''' font lays the strip out and paints it again, so setting it on every paint would paint without end.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If fntNormal Is Nothing Then
                fntNormal = Me.Font
                clrNormal = Me.ForeColor
            End If
            Dim fnt As Font = If(boIsSelected AndAlso SelectedFont IsNot Nothing, SelectedFont, fntNormal)
            Dim clr As Color = If(boIsSelected, SelectedTextColor, If(Me.Selected, HotTextColor, clrNormal))
            If Not fnt.Equals(Me.Font) Then Me.Font = fnt
            If clr <> Me.ForeColor Then Me.ForeColor = clr
            MyBase.OnPaint(e)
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
