' The start-up splash window: the event manager here closes it;
' the programs' start shows it and reports their steps. It lives on the
' thread that shows it, as the callers' Application.DoEvents after ShowSplashScreen expects: a
' second window thread raced the main window's for the X display under Mono and hung the start.
Imports System.Threading

Namespace Jallavik.Framework.UI.SplashScreen

    Public Class SplashScreen
        Inherits Form

        Private Shared frmSplash As SplashScreen

        Private ReadOnly labStatus As New Label()

        Private Sub New(ByVal image As Image)
            Me.FormBorderStyle = FormBorderStyle.None
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ShowInTaskbar = False
            Me.TopMost = True
            Me.BackgroundImage = image
            Me.BackgroundImageLayout = ImageLayout.Stretch
            Me.ClientSize = If(image Is Nothing, New Size(400, 240), image.Size)
            labStatus.Dock = DockStyle.Bottom
            labStatus.Height = 22
            labStatus.BackColor = Color.Transparent
            labStatus.TextAlign = ContentAlignment.MiddleLeft
            Me.Controls.Add(labStatus)
        End Sub

        ''' <summary>Shows the splash window with the picture, until CloseForm.</summary>
        Public Shared Sub ShowSplashScreen(ByVal image As Image)
            If frmSplash IsNot Nothing Then Return
            frmSplash = New SplashScreen(image)
            frmSplash.Show()
            frmSplash.Refresh()
        End Sub

        ''' <summary>Writes the step being done on the splash window.</summary>
        Public Shared Sub SetStatus(ByVal sText As String)
            Dim frm As SplashScreen = frmSplash
            If frm Is Nothing OrElse frm.IsDisposed Then Return
            If frm.InvokeRequired Then
                frm.BeginInvoke(New Action(Sub() SetStatus(sText)))
                Return
            End If
            frm.labStatus.Text = sText
            frm.labStatus.Refresh()
        End Sub

        ''' <summary>Closes the splash window; with boFade it fades out first.</summary>
        Public Shared Sub CloseForm(Optional ByVal boFade As Boolean = False)
            Dim frm As SplashScreen = frmSplash
            frmSplash = Nothing
            If frm Is Nothing OrElse frm.IsDisposed Then Return
            Dim close As Action = Sub()
                                      If boFade Then
                                          For o As Double = 1.0 To 0.0 Step -0.1
                                              frm.Opacity = o
                                              frm.Refresh()
                                              Thread.Sleep(20)
                                          Next
                                      End If
                                      frm.Close()
                                  End Sub
            If frm.InvokeRequired Then frm.BeginInvoke(close) Else close()
        End Sub

    End Class

End Namespace
