' Used by clSplitterPanelExtender here; the
' document forms of 007 and 015 create it on their split containers and use MainPanel and DetailPanel.
Namespace Jallavik.Framework.UI.SplitContainerExtender

    ''' <summary>
    ''' Extends both panels of a SplitContainer with tool bars, an inner control and an empty message
    ''' (one clSplitterPanelExtender each). Parent is the extended SplitContainer.
    ''' </summary>
    Public Class clSplitContainerExtender

        Private ReadOnly ctrSplitContainer As SplitContainer
        Private ReadOnly cMainPanel As clSplitterPanelExtender
        Private ReadOnly cDetailPanel As clSplitterPanelExtender

        Public Sub New(ByVal splitContainer As SplitContainer)
            ctrSplitContainer = splitContainer
            cMainPanel = New clSplitterPanelExtender(splitContainer.Panel1)
            cDetailPanel = New clSplitterPanelExtender(splitContainer.Panel2)
        End Sub

        ''' <summary>The SplitContainer this extends.</summary>
        Public ReadOnly Property Parent As SplitContainer
            Get
                Return ctrSplitContainer
            End Get
        End Property

        ''' <summary>The first panel (Panel1).</summary>
        Public ReadOnly Property MainPanel As clSplitterPanelExtender
            Get
                Return cMainPanel
            End Get
        End Property

        ''' <summary>The second panel (Panel2).</summary>
        Public ReadOnly Property DetailPanel As clSplitterPanelExtender
            Get
                Return cDetailPanel
            End Get
        End Property

    End Class

End Namespace
