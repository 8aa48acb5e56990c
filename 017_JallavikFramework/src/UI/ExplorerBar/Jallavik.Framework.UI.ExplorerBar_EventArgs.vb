' Named by the explorer bar's delegates and item interfaces in
' this part (the bar control itself is not part of this code).
Namespace Jallavik.Framework.UI.ExplorerBar

    ''' <summary>A click on the bar: the mouse button and where it was pressed.</summary>
    Public Class ExplorerBarClickBaseEventArgs
        Inherits System.EventArgs
        Public Sub New(ByVal button As MouseButtons, ByVal location As Point)
            Me.Button = button
            Me.Location = location
        End Sub
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property Location As Point
    End Class

    ''' <summary>A click on a bar (its title).</summary>
    Public Class ExplorerBarClickEventArgs
        Inherits ExplorerBarClickBaseEventArgs
        Public Sub New(ByVal bar As Object, ByVal button As MouseButtons, ByVal location As Point)
            MyBase.New(button, location)
            Me.Bar = bar
        End Sub
        Public ReadOnly Property Bar As Object
    End Class

    ''' <summary>A click on an item of a bar.</summary>
    Public Class ExplorerBarItemClickEventArgs
        Inherits ExplorerBarClickBaseEventArgs
        Public Sub New(ByVal item As Object, ByVal button As MouseButtons, ByVal location As Point)
            MyBase.New(button, location)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As Object
    End Class

End Namespace

Namespace Jallavik.Framework.UI.ExplorerBar.Core

    ''' <summary>What an item needs to measure itself: the graphics, the fonts and the widths.</summary>
    Public Class ExplorerBarMeasureItemParams
        Public Sub New(ByVal graphics As Graphics, ByVal defaultFont As Font, ByVal widthWithoutScroll As Integer, ByVal widthWithScroll As Integer)
            Me.Graphics = graphics
            Me.DefaultFont = defaultFont
            Me.WidthWithoutScroll = widthWithoutScroll
            Me.WidthWithScroll = widthWithScroll
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property DefaultFont As Font
        Public ReadOnly Property WidthWithoutScroll As Integer
        Public ReadOnly Property WidthWithScroll As Integer
    End Class

End Namespace

Namespace Jallavik.Framework.UI.ExplorerBar.Utility

    ''' <summary>A scroll of the bar that a handler may cancel.</summary>
    Public Class ControllableScrollEventArgs
        Inherits ScrollEventArgs
        Public Sub New(ByVal type As ScrollEventType, ByVal oldValue As Integer, ByVal newValue As Integer, ByVal orientation As ScrollBarOrientation)
            MyBase.New(type, oldValue, newValue, If(orientation = ScrollBarOrientation.Vertical, System.Windows.Forms.ScrollOrientation.VerticalScroll, System.Windows.Forms.ScrollOrientation.HorizontalScroll))
        End Sub
        Public Property Cancel As Boolean
    End Class

End Namespace
