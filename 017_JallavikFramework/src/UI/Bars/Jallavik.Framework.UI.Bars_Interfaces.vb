Namespace Jallavik.Framework.UI.Bars

    ''' <summary>
    ''' A tool strip item that takes the room left on its strip.
    ''' </summary>
    Public Interface ISpringableToolStripItem
        Property CanSpring As Boolean
    End Interface

    ''' <summary>
    ''' A tool strip item that takes a share (in percent) of its strip's width.
    ''' </summary>
    Public Interface IPercentuageToolStripItem
        Property Percentuage As Single
    End Interface

End Namespace
