' Panel that, when BorderStyle is Fixed3D and visual styles are active, drops the classic sunken
' edge and draws a themed edit-box border instead. CreateParams removes the client-edge style. The
' WM_NCCALCSIZE handler asks the theme for the edit content rectangle, shrinks the client area to
' it and stores each side's border width in borderRect. The WM_NCPAINT handler reads borderRect to
' clip out the client area before drawing the theme background, so it relies on values from the
' most recent size calculation. In every other case the base Panel handles the messages.
Imports System.Reflection
Imports System.Runtime.InteropServices
'''<Summary>
'''Represents a new Panel control.
'''</Summary>
Namespace Jallavik.Framework.UI
Public Class ucStylePanel
    Inherits Panel

    Private borderRect As NativeMethods.RECT

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Xor clears the flag only because the test has just shown it is set; the themed
            ' border drawn later takes the place of that edge.
            If RenderWithVisualStyles() AndAlso (cp.ExStyle And NativeMethods.WS_EX_CLIENTEDGE) = NativeMethods.WS_EX_CLIENTEDGE Then
                cp.ExStyle = cp.ExStyle Xor NativeMethods.WS_EX_CLIENTEDGE
            End If
            Return cp
        End Get
    End Property

    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case NativeMethods.WM_NCCALCSIZE
                WmNccalcsize(m)
            Case NativeMethods.WM_NCPAINT
                WmNcpaint(m)
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    Private Sub WmNccalcsize(ByRef m As Message)
        ' The base handler runs first, so the default size calculation is done before the themed
        ' border adjusts it.
        MyBase.WndProc(m)

        If RenderWithVisualStyles() Then
            Dim csp As New NativeMethods.NCCALCSIZE_PARAMS()
            Dim clientRect As New NativeMethods.RECT()
            Dim borderContentRect As New NativeMethods.RECT()

            ' By Win32 convention, a zero WParam means LParam points to a bare RECT; otherwise it
            ' points to NCCALCSIZE_PARAMS, whose proposed rectangle is adjusted.
            If m.WParam = IntPtr.Zero Then
                clientRect = DirectCast(Marshal.PtrToStructure(m.LParam, GetType(NativeMethods.RECT)), NativeMethods.RECT)
            Else
                csp = DirectCast(Marshal.PtrToStructure(m.LParam, GetType(NativeMethods.NCCALCSIZE_PARAMS)), NativeMethods.NCCALCSIZE_PARAMS)
                clientRect = csp.rectProposed
            End If

            Dim dc As IntPtr = NativeMethods.GetWindowDC(Handle)

            Dim theme As IntPtr = NativeMethods.OpenThemeData(Handle, "EDIT")

            ' Zero means success; if the theme call fails, the base result is left unchanged.
            If NativeMethods.GetThemeBackgroundContentRect(theme, dc, NativeMethods.EP_EDITTEXT, NativeMethods.ETS_NORMAL, clientRect, borderContentRect) = 0 Then
                borderContentRect.Inflate(-1, -1)
                ' Example: client (0,0,200,100) with theme content (2,2,198,98), inflated by -1 to
                ' (3,3,197,97), gives borderRect (3,3,3,3), one width per side.
                borderRect = New NativeMethods.RECT(borderContentRect.Left - clientRect.Left, borderContentRect.Top - clientRect.Top, clientRect.Right - borderContentRect.Right, clientRect.Bottom - borderContentRect.Bottom)

                If m.WParam = IntPtr.Zero Then
                    Marshal.StructureToPtr(borderContentRect, m.LParam, False)
                Else
                    csp.rectProposed = borderContentRect
                    Marshal.StructureToPtr(csp, m.LParam, False)
                End If

                m.Result = New IntPtr(768)
            End If

            ' The theme handle and window DC are released on every pass through this branch.
            NativeMethods.CloseThemeData(theme)
            NativeMethods.ReleaseDC(Handle, dc)
        End If
    End Sub
    Private Sub WmNcpaint(ByRef m As Message)
        MyBase.WndProc(m)

        If RenderWithVisualStyles() Then
            Dim borderState As Integer = NativeMethods.EPSN_NORMAL
            Dim borderState2 As Integer = NativeMethods.ETS_NORMAL

            ' The state passed to DrawThemeBackground follows Enabled.
            If Enabled Then
                borderState2 = 1
            Else
                borderState2 = 4
            End If

            Dim r As New NativeMethods.RECT()

            NativeMethods.GetWindowRect(Handle, r)

            r.Right -= r.Left
            r.Bottom -= r.Top
            ' Chained assignment zeroes both Left and Top; window rect (100,50,300,150) becomes
            ' (0,0,200,100) in window coordinates.
            r.Top = InlineAssignHelper(r.Left, 0)

            Dim dc As IntPtr = NativeMethods.GetWindowDC(Handle)
            Dim rc As NativeMethods.RECT = r

            rc.Left += borderRect.Left
            rc.Top += borderRect.Top
            rc.Right -= borderRect.Right
            rc.Bottom -= borderRect.Bottom

            ' Excluding the inner area confines the painting to the border strip.
            NativeMethods.ExcludeClipRect(dc, rc.Left, rc.Top, rc.Right, rc.Bottom)

            Dim theme As IntPtr = NativeMethods.OpenThemeData(Handle, "EDIT")
            ' If the theme edge is partly transparent, the parent background is painted underneath
            ' first.
            If NativeMethods.IsThemeBackgroundPartiallyTransparent(theme, NativeMethods.EP_EDITTEXT, NativeMethods.ETS_NORMAL) <> 0 Then
                NativeMethods.DrawThemeParentBackground(Handle, dc, r)
            End If

            NativeMethods.DrawThemeBackground(theme, dc, borderState, borderState2, r, IntPtr.Zero)

            NativeMethods.CloseThemeData(theme)
            NativeMethods.ReleaseDC(Handle, dc)

            m.Result = IntPtr.Zero
        End If

    End Sub

    Private Function RenderWithVisualStyles() As Boolean
        ' Theming applies only to the Fixed3D style.
        Return BorderStyle = BorderStyle.Fixed3D AndAlso VisualStylesEnabled()
    End Function

    Private Function VisualStylesEnabled() As Boolean
        ' If Application exposes RenderWithVisualStyles, its value decides; otherwise the code
        ' falls back to an OS version check, DllGetVersion, and whether themes are active for the
        ' system and this app.
        Dim p As PropertyInfo = GetType(Application).GetProperty("RenderWithVisualStyles")

        If p IsNot Nothing Then
            Return CBool(p.GetValue(Nothing, Nothing))
        End If

        If Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso ((Environment.OSVersion.Version.Major = 5 AndAlso Environment.OSVersion.Version.Minor >= 1) OrElse Environment.OSVersion.Version.Major > 5) Then
            Dim v As New NativeMethods.DLLVersionInfo()
            v.cbSize = Marshal.SizeOf(GetType(NativeMethods.DLLVersionInfo))

            If NativeMethods.DllGetVersion(v) = 0 Then
                Return v.dwMajorVersion > 5 AndAlso NativeMethods.IsThemeActive() AndAlso NativeMethods.IsAppThemed()
            End If
        End If

        Return False
    End Function

    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

End Class
End Namespace
