' Shows the live progress of a clone command and reports its outcome to the host through the
' eStart, eException, eCancelled and eFinished events. The caller passes the command to Init
' before showing the form. Load then binds the grid to the command's progress data and arms a
' timer, whose first tick raises eStart. Progress and state changes from the command update the
' bar and labels, either directly or through thread-safe calls, depending on UseThreadForCopy. The
' Aborted and Completed states, and exceptions, set DialogResult; FormClosed raises a final event
' only when neither state was reached.
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports BrightIdeasSoftware
Imports Jallavik.DataObjects.Library
Public Class frmCloneProgress : Implements IAppWinStyle

   ''' <summary>
   ''' Assigned only in Init. The Handles clauses attach once it is set, while the Progress handlers
   ''' are added by hand in Init.
   ''' </summary>
   Private WithEvents command As DataObjectCommandClone

   Public Event eException(ex As Exception)
   Public Event eCancelled()
   Public Event eFinished()
   Public Event eStart()

   ''' <summary>
   ''' Keeps Init from wiring handlers twice, and tells Load whether a command is there to bind.
   ''' </summary>
   Private boInit As Boolean = False


   Public Sub New()
      InitializeComponent()
      BaseApp.Current.ApplyStyle(Me)
   End Sub

   ''' <summary>
   ''' Later calls ignore cmd and just return True. The command must be passed before Load runs, or
   ''' the grid is hidden.
   ''' </summary>
   Public Function Init(ByRef cmd As DataObjectCommandClone) As Boolean

      If Not boInit Then
         command = cmd
         AddHandler command.Progress.ExceptionThrown, AddressOf command_ExceptionThrown
         AddHandler command.Progress.ProgressChanged, AddressOf command_progress_ProgressChanged
         boInit = True
      End If

      Return boInit

   End Function

   ''' <summary>
   ''' Marks the command cancelled and sets DialogResult to Cancel, which closes a form shown with
   ''' ShowDialog.
   ''' </summary>
   Private Sub command_ExceptionThrown(sender As DataObjectCommand, e As ExceptionThrownEventArgs) Handles command.ExceptionThrown

      Me.proSafeSetLabel(labMessage, BaseApp.GetString("Eccezione") & ": " & e.Exception.Message.ToString)
      BaseApp.Current.EventMan.Generate(2502, e.Exception)
      BaseApp.Current.EventMan.Display()

      RaiseEvent eException(e.Exception)

      command.Canceled = True

      Me.DialogResult = Windows.Forms.DialogResult.Cancel

   End Sub

   ''' <summary>
   ''' Only Aborted and Completed raise an event and set DialogResult. FormClosed relies on this to
   ''' avoid raising a second event.
   ''' </summary>
   Private Sub command_OperationStateChanged(sender As Object, e As EventArgs) Handles command.OperationStateChanged

      Select Case command.OperationState

         Case enCloneOperationState.LoadingDB
            Me.proSafeSetLabel(labMessage, BaseApp.GetString("Caricamento dati dal database..."))
            Me.proSafeSetLabel(labJunk, BaseApp.GetString("Caricamento dati dal database..."))
         Case enCloneOperationState.SavingDB
            Me.proSafeSetLabel(labMessage, BaseApp.GetString("Salvataggio dati sul database..."))
            Me.proSafeSetLabel(labJunk, BaseApp.GetString("Salvataggio dati sul database..."))
         Case enCloneOperationState.ProcessingData
            Me.proSafeSetLabel(labMessage, BaseApp.GetString("Copia in corso..."))
            Me.proSafeSetLabel(labJunk, BaseApp.GetString("Copia elementi in corso..."))
         Case enCloneOperationState.Aborted
            Me.proSafeSetLabel(labMessage, BaseApp.GetString("Operazione annullata"))
            Me.proSafeSetLabel(labJunk, BaseApp.GetString("Operazione annullata"))
            BaseApp.Current.EventMan.Generate(2504)
            BaseApp.Current.EventMan.Display()
            RaiseEvent eCancelled()
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
         Case enCloneOperationState.Completed
            Me.proSafeSetLabel(labMessage, BaseApp.GetString("Operazione completata"))
            Me.proSafeSetLabel(labJunk, BaseApp.GetString("Operazione completata"))
            BaseApp.Current.EventMan.Generate(2501)
            BaseApp.Current.EventMan.Display()
            RaiseEvent eFinished()
            Me.DialogResult = Windows.Forms.DialogResult.OK

      End Select

   End Sub

   Private Sub command_progress_ProgressChanged(ByVal sender As Object, ByVal e As System.EventArgs)

      ' Without a worker thread, the copy runs on the UI thread. The DoEvents calls let the form
      ' repaint and handle a Cancel click, and ResetBindings(False) redraws the grid from the
      ' progress table. The threaded branch updates only the bar and the message.
      If Not My.Settings.UseThreadForCopy Then
         'caso NON thread
         Application.DoEvents()

         proProgresso.Value = command.Progress.GlobalProgress
         labMessage.Text = command.Progress.GlobalMessage

         Me.grdProgresso.BindingSourceInstance.ResetBindings(False)

         Application.DoEvents()

      Else
         BaseApp.Current.ThreadSafeCalls.SetProperty(Me, proProgresso, "Value", command.Progress.GlobalProgress)
         BaseApp.Current.ThreadSafeCalls.SetProperty(Me, labMessage, "Text", command.Progress.GlobalMessage)
      End If

   End Sub

   Private Sub buCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buCancel.Click

      BaseApp.Current.EventMan.Generate(2503)
      Dim res As enMsgBoxResult = BaseApp.Current.EventMan.Display()
      ' Only sets the flag. The form stays open until a state change or an exception sets
      ' DialogResult.
      If res = enMsgBoxResult.Yes AndAlso command IsNot Nothing Then command.Canceled = True

   End Sub

   Private Sub frmCloneProgress_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

      If command Is Nothing Then Return
      ' The Aborted and Completed states have already raised their event.
      If command.OperationState = enCloneOperationState.Aborted OrElse command.OperationState = enCloneOperationState.Completed Then Return
      ' Covers closes outside Aborted and Completed. For example, after an exception Canceled is
      ' True, so eCancelled follows eException.
      If command.Canceled Then RaiseEvent eCancelled() Else RaiseEvent eFinished()

   End Sub

   Private Sub frmCloneProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

      ' Only user-initiated closes ask for confirmation. A Yes flags the command as cancelled and
      ' lets the close go ahead; any other answer keeps the form open.
      If e.CloseReason = CloseReason.UserClosing Then
         BaseApp.Current.EventMan.Generate(2503)

         If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
            If command IsNot Nothing Then command.Canceled = True
            e.Cancel = False
         Else
            e.Cancel = True
         End If

      End If

   End Sub

   Private Sub frmCloneProgress_Load(sender As Object, e As EventArgs) Handles Me.Load

      ' The grid is bound only after Init and a successful load of the PROGRESS.CLONE layout.
      If boInit Then
         If Me.grdProgresso.LoadLayout("PROGRESS.CLONE") Then
            Me.grdProgresso.SetDataSource(command.Progress, command.Progress.ProgressTable.TableName)

            Me.grdProgresso.OwnerDraw = True
            Dim formatter As RowFormatterDelegate = AddressOf proRowFormatter
            Me.grdProgresso.RowFormatter = formatter

            Me.grdProgresso.GridLines = False

         End If
      Else
         Me.grdProgresso.Visible = False
      End If

      Application.DoEvents()

      ' Deferring eStart to the timer lets Load finish, so the form is on screen before the host
      ' starts the work.
      Me.timStart.Enabled = True

   End Sub

   Private Sub timStart_Tick(sender As Object, e As EventArgs) Handles timStart.Tick
      ' Disabled first, so eStart is raised only once.
      Me.timStart.Enabled = False
      RaiseEvent eStart()
   End Sub

   Protected Sub proRowFormatter(olvItem As OLVListItem)
      ' Paints every row with the grid's own background colour.
      olvItem.BackColor = Me.grdProgresso.BackColor
   End Sub

   ''' <summary>
   ''' Uses the same UseThreadForCopy switch as the progress handler, so labels are marshalled only
   ''' when a worker thread may be calling.
   ''' </summary>
   Protected Sub proSafeSetLabel(ByRef lab As Label, sNewText As String)
      If My.Settings.UseThreadForCopy Then
         BaseApp.Current.ThreadSafeCalls.SetProperty(Me, lab, "Text", sNewText)
      Else
         lab.Text = sNewText
      End If
   End Sub


    Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements IAppWinStyle.TitleControls
        Get
            ' panTitolo is the only control returned as a title control.
            Return New Control() {panTitolo}
        End Get
    End Property

#Region " IAppWin Implementation "

   Public Overridable Property Icon32 As Image
      Get
         Return Me.picIco.BackgroundImage
      End Get
      Set(value As Image)
         ' Keeps the given image as the background and always draws a fixed overlay resource over
         ' it.
         Me.picIco.BackgroundImage = value
         Me.picIco.Image = My.Resources.StatoCLOOvers32
      End Set
   End Property


#End Region
End Class
