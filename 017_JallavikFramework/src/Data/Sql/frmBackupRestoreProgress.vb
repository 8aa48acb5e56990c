' Shows a progress dialog that runs a backup or restore step supplied as a delegate and shows log
' output in txtLog while the step runs. The caller sets ActionDelegate and can call
' SetRestoreResources to switch to restore mode; the first OK click then runs Action. Action keeps
' invoking the delegate until it reports OK or Failed, and asks the user on AskUserAndRetry. The
' constructor subscribes the form to the global logger, handing it TargetArea, MinimalSeverity and
' a delegate that writes incoming text into txtLog; FormClosed unsubscribes it. After a failure, a
' link saves the log to the desktop.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports System.IO

Namespace Jallavik.Framework.Data.Sql
Public Class frmBackupRestoreProgress
  Implements IAppWinStyleWithGadgets
  Implements IGlobalLoggerExtendedListener
  Implements IGlobalLoggerDumper

  ''' <summary>
  ''' Error code passed to EventMan.Generate when the user declines a retry: 1409 in backup mode,
  ''' replaced by 1509 in SetRestoreResources.
  ''' </summary>
  Private iActionErrorCode As Integer = 1409
  Private deleAction As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs)
  ''' <summary>
  ''' Unknown while Action runs, Aborted after a Cancel click, otherwise the status the delegate
  ''' last reported.
  ''' </summary>
  Private byLastStatus As enRANUActionStatus
  ''' <summary>
  ''' "Backup" by default and "Restore" after SetRestoreResources; it feeds TargetArea and is the
  ''' area for the line logged by the log link.
  ''' </summary>
  Private sTargetArea As String
  Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)

  Public WriteOnly Property ActionDelegate() As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs)
    Set(value As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs))
      deleAction = value
    End Set
  End Property

  Public ReadOnly Property LastStatus() As enRANUActionStatus
    Get
      Return byLastStatus
    End Get
  End Property

  ''' <summary>
  ''' Call before Action so that declined retries raise the restore error code.
  ''' </summary>
  Public Sub SetRestoreResources()
    Text = BaseApp.GetString("Operazione di ripristino backup")
    Icon = My.Resources.frmWizardRestoreDBICO
    picIco.Image = My.Resources.frmWizardRestoreDBs32

    labJunk.Text = BaseApp.GetStringFormat("Ripristino del database. {0}Svolgimento dell'operazione di ripristino ed eventuali errori avvenuti.", Environment.NewLine)

    txtLog.Text = BaseApp.GetString("Fai click su OK per avviare la procedura di ripristino.")
    iActionErrorCode = 1509
    sTargetArea = "Restore"
  End Sub

  ''' <summary>
  ''' Returns True only when the final status is OK; without a delegate it does nothing and returns
  ''' False.
  ''' </summary>
  Public Function Action() As Boolean
    Dim bAllOk As Boolean = False
    If deleAction IsNot Nothing Then
      byLastStatus = enRANUActionStatus.Unknown
      ' With both buttons disabled, FormClosing refuses to close the form until the loop ends.
      buOk.Enabled = False
      buCancel.Enabled = False
      picBarberBar.Visible = True

      txtLog.Text = String.Empty

      Do
        ' Fresh arguments each pass, so a delegate that leaves Status at Unknown, or reports
        ' Aborted, is simply invoked again.
        Dim oArgs As New BackupRestoreRANUActionEventArgs
        oArgs.Status = enRANUActionStatus.Unknown
        deleAction.Invoke(Me, oArgs)
        byLastStatus = oArgs.Status

        If byLastStatus = enRANUActionStatus.AskUserAndRetry Then
          ' Only a No answer stops retrying: it raises iActionErrorCode and turns the status into
          ' Failed, while any other answer reruns the delegate.
          If BaseApp.Current.EventMan.Display() = enMsgBoxResult.No Then
            BaseApp.Current.EventMan.Generate(iActionErrorCode)
            byLastStatus = enRANUActionStatus.Failed
          End If
        End If
      Loop Until LastStatus = enRANUActionStatus.OK Or LastStatus = enRANUActionStatus.Failed Or (deleAction Is Nothing)

      ' OK becomes the close button; setting its DialogResult below makes the next click close the
      ' form instead of rerunning Action.
      buOk.Text = BaseApp.GetString("&Chiudi")
      buOk.Enabled = True
      picBarberBar.Visible = False

      If LastStatus = enRANUActionStatus.OK Then
        bAllOk = True

        BaseApp.Current.EventMan.Display()
      ElseIf LastStatus = enRANUActionStatus.Failed Then
        ' The save-log link is offered only after a failure.
        labLink01.Visible = True

        BaseApp.Current.EventMan.Display()
      End If

      buOk.DialogResult = DialogResult.OK
    End If

    Return bAllOk
  End Function

  ''' <summary>
  ''' Removes the form from the logger so no more text is written into the closed form.
  ''' </summary>
  Private Sub frmBackupRestoreProgress_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    BaseApp.Current.GlobalLogger.UnSubscribe(Me)
    deleLogEventTriggeredDelegate = Nothing
  End Sub

  Private Sub frmBackupRestoreProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' Both buttons are disabled only while Action runs.
    If Not buOk.Enabled AndAlso Not buCancel.Enabled Then
      e.Cancel = True
    End If
  End Sub

  Private Sub labLink01_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles labLink01.LinkClicked
    Dim bAllOk As Boolean = False

    Try
      ' Always the same name, so each save replaces the previous file.
      Dim sFName As String = BaseApp.Current.ProductInternalCode + "-log.txt"
      Dim sMsg01 = BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop", sFName) + ". " + Environment.NewLine
      Dim sMsg02 = BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie") + ". " + Environment.NewLine
      Dim sFinalFile As String = My.Computer.FileSystem.SpecialDirectories.Desktop + "\" + sFName

      BaseApp.Current.GlobalLogger.InsertLine(sTargetArea, enGlobalLoggerSeverity.Info, sMsg01 + sMsg02)

      ' Writes the on-screen log with the system default encoding, overwriting any existing file.
      Using sw As New System.IO.StreamWriter(sFinalFile, False, System.Text.Encoding.Default)
        sw.Write(txtLog.Text)
      End Using

      bAllOk = True

      If bAllOk Then
        ' Opens the saved file with the program associated with it.
        Process.Start(sFinalFile)
      End If
    Catch ex As Exception
      ' On any error the link stays visible, so the user can try again.
      BaseApp.Current.GlobalLogger.Append(sTargetArea, enGlobalLoggerSeverity.Warning, ex)
    Finally
      If bAllOk Then labLink01.Visible = False
    End Try
  End Sub

  Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
    ' DialogResult is None (0) until Action finishes, so only the first click runs the action.
    If buOk.DialogResult = 0 Then Action()
  End Sub

  Private Sub buCancel_Click(sender As Object, e As EventArgs) Handles buCancel.Click
    ' Cancel is disabled during Action, so this only records Aborted outside a run.
    byLastStatus = enRANUActionStatus.Aborted
  End Sub

  Public Sub New()

    ' Chiamata richiesta da Progettazione Windows Form.
    InitializeComponent()
    ' Keeps the first OK click from closing the form before Action has run.
    buOk.DialogResult = DialogResult.None

    sTargetArea = "Backup"

    ' Operazioni aggiunte dopo InitializeComponent() .

    If Not BaseApp.DesignMode Then
      BaseApp.FixDefaultFont(Controls)

      If BaseApp.Current.ThemeMan IsNot Nothing Then
        BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
      End If

      ' DoEvents before and after each write keeps the form repainting while the action runs. A
      ' negative IndexPosition appends; otherwise the text is inserted at that character offset,
      ' e.g. 0 puts it at the top.
      deleLogEventTriggeredDelegate = Sub(sender As Object, e As ExtendedLogEventArgs)
                                        Application.DoEvents()
                                        If e.IndexPosition < 0 Then
                                          txtLog.AppendText(e.Text)
                                        Else
                                          txtLog.Text = txtLog.Text.Insert(e.IndexPosition, e.Text)
                                        End If
                                        Application.DoEvents()
                                      End Sub

      ' Skipped in design mode, where the log delegate stays Nothing.
      BaseApp.Current.GlobalLogger.Subscribe(Me)
    End If
  End Sub

#Region "IAppWinStyleWithGadgets"
  Public ReadOnly Property TitleControls As System.Windows.Forms.Control() Implements IAppWinStyleWithGadgets.TitleControls
    Get
      Return {panTitolo}
    End Get
  End Property

  Public Property BarberBar As System.Drawing.Image Implements IAppWinStyleWithGadgets.BarberBar
    Get
      Return picBarberBar.Image
    End Get
    Set(value As System.Drawing.Image)
      picBarberBar.Image = value
    End Set
  End Property

  Public ReadOnly Property ApplyFormatMask As Boolean
    Get
      Return False
    End Get
  End Property
#End Region

#Region "IGlobalLoggerExtendedListener"
  Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
    Get
      ' No handler is given for log clearing, so txtLog keeps its text.
      Return Nothing
    End Get
  End Property

  Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
    Get
      Return BaseApp.Current.GlobalLogger.MinimalSeverity
    End Get
  End Property

  Public ReadOnly Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
    Get
      ' For example "Backup;Event", or "Restore;Event" after SetRestoreResources.
      Return sTargetArea + ";Event"
    End Get
  End Property

  Public ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
    Get
      Return deleLogEventTriggeredDelegate
    End Get
  End Property
#End Region

#Region "IGlobalLoggerDumper"
  Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
    Get
      ' For example "Restore;Event - " followed by the name of the logger's minimal severity.
      Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
    End Get
  End Property

  Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
    Get
      ' The dump is exactly the text currently shown in txtLog.
      Return txtLog.Text
    End Get
  End Property
#End Region

End Class
End Namespace
