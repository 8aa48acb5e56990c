' The programs' main windows set
' "cDockPanel.Theme = New Jallavik.Framework.UI.DockingSuite.ThemeVS2015.VS2015BlueTheme()".
' The served DockPanelSuite 3.1.1 package (WeifenLuo.WinFormsUI.Docking) does the docking but ships
' no theme (the VS2015 themes are a separate package that is not served here), and a DockPanel
' cannot show a content without one. This theme borrows the factories of the package's own
' built-in (internal) default theme for what docks the panes (windows, splitters, float windows).
' That theme draws no pane caption nor tab strip (it measures them 0 pixels high), so the theme
' draws its own, in the plain system colours rather than the VS2015 blue ones.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Reflection
Imports System.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking

Namespace Jallavik.Framework.UI.DockingSuite.ThemeVS2015

    ''' <summary>
    ''' Theme for the DockPanel of the main windows: DockPanelSuite's built-in default drawing.
    ''' </summary>
    Public Class VS2015BlueTheme
        Inherits ThemeBase

        Public Sub New()
            MyBase.New()
            Dim tDefault As Type = GetType(DockPanel).Assembly.GetType("WeifenLuo.WinFormsUI.Docking.DefaultTheme")
            If tDefault Is Nothing Then Throw New NotSupportedException("DockPanelSuite has no built-in default theme to draw with.")
            Dim oDefault As ThemeBase = CType(Activator.CreateInstance(tDefault, True), ThemeBase)
            ' Every factory that draws a part of the panel (panes, strips, captions, float windows...).
            For Each pi As PropertyInfo In GetType(DockPanelExtender).GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If pi.CanRead AndAlso pi.CanWrite AndAlso pi.GetIndexParameters().Length = 0 Then
                    pi.SetValue(Me.Extender, pi.GetValue(oDefault.Extender, Nothing), Nothing)
                End If
            Next
            Me.Extender.DockPaneCaptionFactory = New PaneCaptionFactory()
            Me.Extender.DockPaneStripFactory = New PaneStripFactory()
            Me.Extender.AutoHideStripFactory = New AutoHideStripFactory()
        End Sub

        Private Class PaneCaptionFactory
            Implements DockPanelExtender.IDockPaneCaptionFactory
            Public Function CreateDockPaneCaption(pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
                Return New PaneCaption(pane)
            End Function
        End Class

        ''' <summary>The caption of a tool window's pane: the title of its active window.</summary>
        Private Class PaneCaption
            Inherits DockPaneCaptionBase

            Public Sub New(pane As DockPane)
                MyBase.New(pane)
                SetStyle(ControlStyles.ResizeRedraw, True)
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 6
            End Function

            Protected Overrides Sub OnRefreshChanges()
                Invalidate()
            End Sub

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                MyBase.OnPaint(e)
                e.Graphics.FillRectangle(If(DockPane.IsActivated, SystemBrushes.ActiveCaption, SystemBrushes.InactiveCaption), ClientRectangle)
                TextRenderer.DrawText(e.Graphics, DockPane.CaptionText, Font, ClientRectangle,
                                      If(DockPane.IsActivated, SystemColors.ActiveCaptionText, SystemColors.InactiveCaptionText),
                                      TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            End Sub
        End Class

        Private Class PaneStripFactory
            Implements DockPanelExtender.IDockPaneStripFactory
            Public Function CreateDockPaneStrip(pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
                Return New PaneStrip(pane)
            End Function
        End Class

        ''' <summary>The tabs of a pane's windows, side by side, each as wide as its text; a click brings its window to the front.</summary>
        Private Class PaneStrip
            Inherits DockPaneStripBase

            Public Sub New(pane As DockPane)
                MyBase.New(pane)
                SetStyle(ControlStyles.ResizeRedraw, True)
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return Font.Height + 8
            End Function

            Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
                Dim x As Integer = 0
                For Each t As Tab In Tabs
                    Dim w As Integer = TextRenderer.MeasureText(t.Content.DockHandler.TabText, Font).Width + 12
                    If t Is tab Then Return New Rectangle(x, 0, w, Height)
                    x += w
                Next
                Return Rectangle.Empty
            End Function

            Protected Overrides Function HitTest(point As Point) As Integer
                For i As Integer = 0 To Tabs.Count - 1
                    If GetTabBounds(Tabs(i)).Contains(point) Then Return i
                Next
                Return -1
            End Function

            Public Overrides Function GetOutline(index As Integer) As GraphicsPath
                Dim oPath As New GraphicsPath()
                oPath.AddRectangle(RectangleToScreen(GetTabBounds(Tabs(index))))
                Return oPath
            End Function

            Protected Overrides Sub EnsureTabVisible(content As IDockContent)
                Invalidate()
            End Sub

            Protected Overrides Sub OnRefreshChanges()
                Invalidate()
            End Sub

            Protected Overrides Sub OnPaint(e As PaintEventArgs)
                MyBase.OnPaint(e)
                For Each t As Tab In Tabs
                    Dim r As Rectangle = GetTabBounds(t)
                    If t.Content Is DockPane.ActiveContent Then e.Graphics.FillRectangle(SystemBrushes.Window, r)
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                    TextRenderer.DrawText(e.Graphics, t.Content.DockHandler.TabText, Font, r, SystemColors.ControlText)
                Next
            End Sub
        End Class

        Private Class AutoHideStripFactory
            Implements DockPanelExtender.IAutoHideStripFactory
            Public Function CreateAutoHideStrip(panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
                Return New AutoHideStrip(panel)
            End Function
        End Class

        ''' <summary>
        ''' The strip of auto-hidden windows draws no tab (0 pixels high, as the built-in theme's). The
        ''' dock panel spreads it over its whole area and cuts it down to its edges with a Region, which
        ''' Mono does not apply to a child window: shown, it covered the docked panes. So it stays hidden.
        ''' </summary>
        Private Class AutoHideStrip
            Inherits AutoHideStripBase

            Public Sub New(panel As DockPanel)
                MyBase.New(panel)
                Visible = False
            End Sub

            Protected Overrides Function MeasureHeight() As Integer
                Return 0
            End Function

            Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
                Return Rectangle.Empty
            End Function

            Protected Overrides Function HitTest(point As Point) As IDockContent
                Return Nothing
            End Function
        End Class

    End Class

End Namespace
