' Passes text to a single-line TextBox or an editable ComboBox as its cue banner by sending a
' window message to the control's native handle. This only happens when the Windows major version
' is above 5.
Imports System.Windows.Forms
Imports Jallavik.Framework.UI

Namespace Jallavik.Framework.UI
Public Class cCueBannerEditControlWindowsVista
    ''' <summary>
    ''' Returns True once the message has been sent, whatever SendMessage returns. A null control,
    ''' any other control type, a multiline TextBox, a ComboBox whose style is not DropDown, an
    ''' older system or any exception all give False. Reading Handle creates the window if it does
    ''' not exist yet.
    ''' </summary>
    Public Shared Function SetCueBanner(ByVal ctrl As Control, sText As String) As Boolean
        Dim llResultado As Boolean

        Try
            llResultado = False

            'Versão do WINDOWS 7 Vista ou Superior
            'System.Environment.OSVersion.Version.Major = 5 Windows XP
            'System.Environment.OSVersion.Version.Major = 6 Windows 7 Vista ou Superior

            If System.Environment.OSVersion.Version.Major > 5 Then
                If ctrl IsNot Nothing Then
                    If TypeOf (ctrl) Is TextBox Then
                        'Apenas para single line
                        If CType(ctrl, TextBox).Multiline = False Then
                            NativeMethods.SendMessage(New System.Runtime.InteropServices.HandleRef(ctrl, ctrl.Handle), &H1501UI, IntPtr.Zero, New System.Text.StringBuilder(sText))
                            llResultado = True
                        End If
                    ElseIf TypeOf (ctrl) Is ComboBox Then
                        'Apenas para Combo Editavel
                        If CType(ctrl, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then
                            NativeMethods.SendMessage(New System.Runtime.InteropServices.HandleRef(ctrl, ctrl.Handle), &H1703UI, IntPtr.Zero, New System.Text.StringBuilder(sText))
                            llResultado = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            llResultado = False
        End Try

        Return llResultado
    End Function
End Class
End Namespace
