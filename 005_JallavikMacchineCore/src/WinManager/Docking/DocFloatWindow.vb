' Floating window for docked content. For document, manager and browser panes it becomes a
' resizable top-level window with its own taskbar entry, and it forwards non-client mouse-down and
' mouse-up messages to the hosted form. Each constructor first builds the base window and then
' calls InitializeMoreComponents, which picks the command target. WndProc forwards messages only
' while that target is set.
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Framework.UI.Win32.Enums

Namespace WinManager.Docking

    Public Class DocFloatWindow
        Inherits FloatWindow

        ''' <summary>
        ''' Form target per la gestione dei comandi da finestra mobile
        ''' </summary>
        ''' <remarks></remarks>
        Private frmCommandForm As ISupportContextMenuClick = Nothing

        ''' <summary>
        ''' Forwarding runs before the base handler and never replaces it, because every message
        ''' still reaches MyBase.WndProc. A message is forwarded only when GetResultFromMessage
        ''' returns 2, with the message name as the command string and the value as the argument.
        ''' </summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            If Not Me.CommandForm Is Nothing Then
                Select Case m.Msg
                    Case WindowsMessages.WM_NCLBUTTONDOWN
                        Dim value As UInt32 = MyBase.GetResultFromMessage(m)
                        If value = 2 Then
                            'BEGIN DRAG
                            Me.CommandForm.OnExecuteUICommand(Me, WindowsMessages.WM_NCLBUTTONDOWN.ToString, value)
                        End If

                    Case WindowsMessages.WM_NCLBUTTONUP
                        Dim value As UInt32 = MyBase.GetResultFromMessage(m)
                        If value = 2 Then
                            'END DRAG
                            Me.CommandForm.OnExecuteUICommand(Me, WindowsMessages.WM_NCLBUTTONUP.ToString, value)
                        End If

                End Select
            End If
            MyBase.WndProc(m)
        End Sub

        Protected Overridable Property CommandForm() As ISupportContextMenuClick
            Get
                Return Me.frmCommandForm
            End Get
            Set(ByVal value As ISupportContextMenuClick)
                Me.frmCommandForm = value
            End Set
        End Property

        Protected Overridable Sub InitializeMoreComponents(ByVal cPaneNEW As DockPane)
            ' Null panes, panes without content and other content types leave the base window
            ' settings unchanged and CommandForm stays Nothing.
            If Not cPaneNEW Is Nothing AndAlso Not cPaneNEW.InternalContent Is Nothing Then
                If (TypeOf cPaneNEW.InternalContent Is frmDoc) _
                    Or (TypeOf cPaneNEW.InternalContent Is frmMan) _
                    Or (TypeOf cPaneNEW.InternalContent Is frmNavajoBrowser) Then
                    ' Content of a matching type that does not implement ISupportContextMenuClick
                    ' still gets the window changes below, but no command target, so WndProc
                    ' forwards nothing for it.
                    Me.CommandForm = If(TypeOf cPaneNEW.InternalContent Is ISupportContextMenuClick, DirectCast(cPaneNEW.InternalContent, ISupportContextMenuClick), Nothing)

                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                    Me.ShowInTaskbar = True

                    'NOTA: per evitare che le finestre mobili vengano trascinate da quella principale
                    Me.Owner = Nothing

                End If
            End If
        End Sub

        Sub New(ByVal cDockPanelNEW As DockPanel, ByVal cPaneNEW As DockPane)
            MyBase.New(cDockPanelNEW, cPaneNEW)
            Me.InitializeMoreComponents(cPaneNEW)
        End Sub

        Sub New(ByVal cDockPanelNEW As DockPanel, ByVal cPaneNEW As DockPane, ByVal rectBoundsNEW As Rectangle)
            MyBase.New(cDockPanelNEW, cPaneNEW, rectBoundsNEW)
            Me.InitializeMoreComponents(cPaneNEW)
        End Sub

        Private Sub DocFloatWindow_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        End Sub
    End Class

End Namespace
