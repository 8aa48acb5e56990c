' What DocFloatWindow and WinManFloatWindowFactory ask of DockPanelSuite's DockPane and FloatWindow.
Imports System.Runtime.CompilerServices
Imports WeifenLuo.WinFormsUI.Docking

Namespace WinManager.Docking

    Public Module DockingExtensions

        ''' <summary>The content the pane shows (its active content).</summary>
        <Extension()>
        Public Function InternalContent(ByVal pane As DockPane) As IDockContent
            Return pane.ActiveContent
        End Function

        ''' <summary>
        ''' The non-client hit-test code that a WM_NCLBUTTON* message carries in its WParam
        ''' (2 = HTCAPTION, the title bar).
        ''' </summary>
        <Extension()>
        Public Function GetResultFromMessage(ByVal window As FloatWindow, ByRef m As Message) As UInt32
            Return CUInt(m.WParam.ToInt64() And &HFFFFFFFFL)
        End Function

    End Module

End Namespace
