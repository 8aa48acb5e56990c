Namespace Jallavik.Framework.App

  Public Class frmLoadingWaitWin
    Implements IAppWinStyle

    Private Shared frmWaitForm As frmLoadingWaitWin
    Private Shared thrWait As Threading.Thread

    ''' <summary>
    ''' Set when a close request finds no live form, for instance before the wait thread has built
    ''' it. The form's timer then repeats the close every second until one succeeds.
    ''' </summary>
    Private Shared boUnProcessedCloseForm As Boolean

    Public Shared Sub ShowWaitWin()
      ShowWaitWin(String.Empty, String.Empty, Nothing)
    End Sub

    Public Shared Sub ShowWaitWin(ByVal sTitle As String, ByVal sMessage As String)
      ShowWaitWin(sTitle, sMessage, Nothing)
    End Sub

    Public Shared Sub ShowWaitWin(ByVal sTitle As String, ByVal sMessage As String, ByVal imaIcon64 As Image)
      Try
        ' A new show request cancels a pending close left by an earlier call.
        boUnProcessedCloseForm = False

        ' While a form is tracked, further calls neither start a second window nor change its
        ' texts.
        If frmWaitForm Is Nothing AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
          ' Mono's windows share one X display among threads: a window that a thread of its own runs takes the
          ' events the main thread waits for, and both hang. There the window shows on the caller's thread.
          frmWaitForm = New frmLoadingWaitWin()
          If Not String.IsNullOrEmpty(sTitle) Then frmWaitForm.labJunk.Text = sTitle
          If Not String.IsNullOrEmpty(sMessage) Then frmWaitForm.labInfo.Text = sMessage
          If imaIcon64 IsNot Nothing Then frmWaitForm.picIco.Image = imaIcon64
          frmWaitForm.Show()
          frmWaitForm.Refresh()
        ElseIf frmWaitForm Is Nothing AndAlso (thrWait Is Nothing OrElse Not thrWait.IsAlive) Then
          Dim info As New Tuple(Of String, String, Image)(sTitle, sMessage, imaIcon64)
          thrWait = New Threading.Thread(New Threading.ParameterizedThreadStart(AddressOf ShowForm))
          thrWait.Name = "WaitWin"
          thrWait.CurrentCulture = My.Application.Culture
          thrWait.CurrentUICulture = My.Application.UICulture
          thrWait.IsBackground = True
          ' Windows Forms needs a single-threaded apartment on the thread that runs the message
          ' loop.
          thrWait.SetApartmentState(Threading.ApartmentState.STA)
          thrWait.Start(info)
        End If
      Catch oExc As Exception
        BaseApp.Current.GlobalLogger.Append(oExc)
      End Try
    End Sub

    Public Shared Sub CloseForm()
      CloseForm(False)
    End Sub

    Public Shared Sub CloseForm(ByVal boBrutally As Boolean)
      Try

        If frmWaitForm IsNot Nothing AndAlso frmWaitForm.IsDisposed = False Then
          BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod2(True, frmWaitForm, frmWaitForm, "Close", Nothing)
          ' Under Mono the window runs on the caller's thread, and Mono closes no window that a modal dialog has
          ' disabled (the print preview's Load closes this one): there it is let go of here.
          If thrWait Is Nothing AndAlso Not frmWaitForm.IsDisposed Then frmWaitForm.Dispose()
          boUnProcessedCloseForm = False
        Else
          boUnProcessedCloseForm = True
          If boBrutally Then
            If thrWait IsNot Nothing AndAlso thrWait.IsAlive Then
              thrWait.Abort()
            End If
          End If
        End If

        ' A close that finds no form yet keeps the wait thread tracked: its form's timer closes it, and a new
        ' show in between cancels that close instead of starting a second window.
        If frmWaitForm IsNot Nothing OrElse boBrutally Then thrWait = Nothing
        frmWaitForm = Nothing

      Catch oExc As Exception
        boUnProcessedCloseForm = True
        BaseApp.Current.GlobalLogger.Append(oExc)
      End Try
    End Sub

    Private Shared Sub ShowForm(ByVal obj As Object)
      Try
        ' Assigned on the wait thread; until then CloseForm sees Nothing and defers the close.
        frmWaitForm = New frmLoadingWaitWin()

        If obj IsNot Nothing AndAlso TypeOf obj Is Tuple(Of String, String, Image) Then
          Dim info As Tuple(Of String, String, Image) = DirectCast(obj, Tuple(Of String, String, Image))
          ' An empty title or message keeps the localised default set by the constructor.
          If Not String.IsNullOrEmpty(info.Item1) Then
            frmWaitForm.labJunk.Text = info.Item1
          End If
          If Not String.IsNullOrEmpty(info.Item2) Then
            frmWaitForm.labInfo.Text = info.Item2
          End If
          If info.Item3 IsNot Nothing Then
            frmWaitForm.picIco.Image = info.Item3
          End If
        End If

        ' Blocks this thread in the form's message loop until the form closes.
        Application.Run(frmWaitForm)

      Catch oExc As Exception
        BaseApp.Current.GlobalLogger.Append(oExc)
      End Try

    End Sub


    Private Sub labInfo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles labInfo.DoubleClick
      CloseForm()
    End Sub

    Private Sub timCloseProcessor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timCloseProcessor.Tick
      If boUnProcessedCloseForm Then
        CloseForm()
      End If
    End Sub

#Region " IAppWinStyle "

    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
      Get
        Return {panTitolo}
      End Get
    End Property


#End Region ' IAppWinStyle

    Protected Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      If BaseApp.Current.ThemeMan IsNot Nothing Then
        BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        picBarberBar.Image = BaseApp.Current.ThemeMan.ApplicationImage(UI.EasyRender.ApplicationUIElement.Spinner)
      End If

      ' Any value other than "EN", in any letter case, gives the Italian texts.
      If BaseApp.Localisation.ToUpperInvariant = "EN" Then
        labJunk.Text = "Operation in progress..."
        labInfo.Text = "Please wait while the software is " & Environment.NewLine & "completing the required operation"
      Else
        labJunk.Text = "Operazione in corso..."
        labInfo.Text = "Si prega di attendere mentre il programma " & Environment.NewLine & "completa l'operazione richiesta. "
      End If
    End Sub

  End Class

End Namespace
