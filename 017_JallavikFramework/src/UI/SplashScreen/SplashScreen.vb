' Missing type of the first commit, written from its callers (the event manager here closes it;
' the programs' start shows it and reports their steps): the start-up splash window, run on its own
' thread so it keeps painting while the program loads.
Imports System.Threading

Namespace Jallavik.Framework.UI.SplashScreen

    Public Class SplashScreen
        Inherits Form

        Private Shared frmSplash As SplashScreen
        Private Shared thSplash As Thread
        Private Shared ReadOnly evShown As New ManualResetEvent(False)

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

        Protected Overrides Sub OnShown(ByVal e As System.EventArgs)
            MyBase.OnShown(e)
            evShown.Set()
        End Sub

        ''' <summary>Shows the splash window with the picture, until CloseForm.</summary>
        Public Shared Sub ShowSplashScreen(ByVal image As Image)
            If frmSplash IsNot Nothing Then Return
            evShown.Reset()
            thSplash = New Thread(Sub()
                                      frmSplash = New SplashScreen(image)
                                      Application.Run(frmSplash)
                                  End Sub) With {.IsBackground = True, .Name = "SplashScreen"}
            thSplash.SetApartmentState(ApartmentState.STA)
            thSplash.Start()
            evShown.WaitOne(5000)
        End Sub

        ''' <summary>Writes the step being done on the splash window.</summary>
        Public Shared Sub SetStatus(ByVal sText As String)
            Dim frm As SplashScreen = frmSplash
            If frm Is Nothing OrElse frm.IsDisposed OrElse Not frm.IsHandleCreated Then Return
            frm.BeginInvoke(New Action(Sub() frm.labStatus.Text = sText))
        End Sub

        ''' <summary>Closes the splash window; with boFade it fades out first.</summary>
        Public Shared Sub CloseForm(Optional ByVal boFade As Boolean = False)
            Dim frm As SplashScreen = frmSplash
            frmSplash = Nothing
            If frm Is Nothing OrElse frm.IsDisposed OrElse Not frm.IsHandleCreated Then Return
            frm.BeginInvoke(New Action(Sub()
                                           If boFade Then
                                               For o As Double = 1.0 To 0.0 Step -0.1
                                                   frm.Opacity = o
                                                   frm.Refresh()
                                                   Thread.Sleep(20)
                                               Next
                                           End If
                                           frm.Close()
                                       End Sub))
        End Sub

    End Class

End Namespace
