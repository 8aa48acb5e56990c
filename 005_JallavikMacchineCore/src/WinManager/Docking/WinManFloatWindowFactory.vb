Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Framework.UI.Win32

Namespace WinManager.Docking

    ''' <summary>
    ''' Factory the dock panel uses for floating panes, so every floating pane is created as a
    ''' DocFloatWindow.
    ''' </summary>
    Public Class WinManFloatWindowFactory
        Implements DockPanelExtender.IFloatWindowFactory


        Public Function CreateFloatWindow(ByVal cDockPanel As DockPanel, ByVal cPane As DockPane) As FloatWindow Implements DockPanelExtender.IFloatWindowFactory.CreateFloatWindow
            ' Default bounds come from the pane's content. A pane is floated before its content joins
            ' it: without bounds the window takes the dock panel's default size, not an empty one.
            Dim rectBounds As Rectangle = Me.proGetBounds(cPane)
            If rectBounds.IsEmpty Then Return New DocFloatWindow(cDockPanel, cPane)
            Return CreateFloatWindow(cDockPanel, cPane, rectBounds)
        End Function

        Public Function CreateFloatWindow(ByVal cDockPanel As DockPanel, ByVal cPane As DockPane, ByVal rectBounds As Rectangle) As FloatWindow Implements DockPanelExtender.IFloatWindowFactory.CreateFloatWindow

            Return New DocFloatWindow(cDockPanel, cPane, rectBounds)
        End Function

        ''' <summary>
        ''' Returns Rectangle.Empty when the pane is Nothing, has no content, or its content is not
        ''' a DockContent.
        ''' </summary>
        Protected Overridable Function proGetBounds(ByVal cPane As DockPane) As Rectangle
            If Not cPane Is Nothing AndAlso Not cPane.InternalContent Is Nothing AndAlso TypeOf cPane.InternalContent Is DockContent Then
                Return CType(cPane.InternalContent, DockContent).DesktopBounds
            Else
                Return Rectangle.Empty
            End If
        End Function
    End Class

End Namespace
