' Missing type of the first commit (issue 10, docking): the programs' main windows set
' "cDockPanel.Theme = New Jallavik.Framework.UI.DockingSuite.ThemeVS2015.VS2015BlueTheme()".
' The served DockPanelSuite 3.1.1 package (WeifenLuo.WinFormsUI.Docking) does the docking but ships
' no theme (the VS2015 themes are a separate package that is not served here), and a DockPanel
' cannot show a content without one. This theme borrows the factories of the package's own
' built-in (internal) default theme, so panes, tabs, captions and auto-hide strips draw with
' the package's plain look rather than the VS2015 blue colours.
Imports System.Reflection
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
        End Sub

    End Class

End Namespace
