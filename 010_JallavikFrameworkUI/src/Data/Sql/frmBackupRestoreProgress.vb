' Runs a database backup or restore job that the caller supplies as a delegate, and shows its log
' output live in a modal dialog. Callers set ActionDelegate and call SetResources, then call
' Action, which shows the form and returns LastStatus once it closes. The first OK click runs
' proAction, which invokes the delegate repeatedly until it reports OK or Aborted. Log text
' arrives through a global logger subscription made in the constructor and removed when the form
' closes. After an abort, a link saves the log to the desktop.
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql

Namespace Data.Sql
''' <summary>
''' Questa classe provvede a un'interfaccia visuale specifica per le operazioni esterne di backup e ripristino database. Vedi '<see cref="IBackupRestoreProgress"/>' per maggiori dettagli.
''' </summary>
''' <remarks>
''' </remarks>
Public Class frmBackupRestoreProgress
    Implements IBackupRestoreProgress
    Implements IAppWinStyleWithGadgets
    Implements IGlobalLoggerExtendedListener
    Implements IGlobalLoggerDumper
#Region "Vars"
    ''' <summary>
    ''' Contiene il codice errore da sollevare quando la funzione delegata che permette l'azione finisce in errore. Normalmente rispetta i range cominciante con 14 (backup) e 15 (restore). Default 1409.
    ''' </summary>
    Private iActionErrorCode As Integer = 1409
    ''' <summary>
    ''' Vedi '<see cref="ActionDelegate"/>'.
    ''' </summary>
    Private deleActionDelegate As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing
    ''' <summary>
    ''' Vedi '<see cref="LastStatus"/>'.
    ''' </summary>
    Private byLastStatus As enRANUActionStatus = enRANUActionStatus.Unknown
    ''' <summary>
    ''' Vedi '<see cref="TargetArea"/>'.
    ''' </summary>
    Private sTargetArea As String = String.Empty
    ''' <summary>
    ''' Parte del metodo 'delegated' per '<see cref="LogEventTriggeredDelegate"/>'.
    ''' </summary>
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing
#End Region
#Region "Routines"
    ''' <summary>
    ''' Come si comporta l'oggetto quando viene invocato.
    ''' </summary>
    ''' <returns>Ritorna True se non riporta un messaggio di chiusura.</returns>
    ''' <remarks></remarks>
    Protected Overridable Function proAction() As Boolean
        Dim bReturn As Boolean = False

        ' With no delegate, nothing changes, the method returns False, and OK keeps DialogResult
        ' None, so a later click tries again.
        If ActionDelegate IsNot Nothing Then
            LastStatus = enRANUActionStatus.Unknown
            ' Disabling both buttons also makes FormClosing cancel every close attempt, so the
            ' dialog stays open while the action runs.
            buOk.Enabled = False
            buCancel.Enabled = False
            picBarberBar.Visible = True
            ' Clearing the log also removes the prompt text that SetResources placed here.
            txtLog.Text = String.Empty

            Do
                ' Each attempt gets fresh arguments set to Unknown. The delegate must set Status,
                ' because any value other than OK or Aborted runs the action again.
                Dim oArgs As New BackupRestoreRANUActionEventArgs With {.Status = enRANUActionStatus.Unknown}
                ' The delegate runs synchronously on the UI thread, so the form repaints only
                ' through the DoEvents calls in the log handler.
                ActionDelegate.Invoke(Me, oArgs)
                LastStatus = oArgs.Status
                '
                If LastStatus = enRANUActionStatus.AskUserAndRetry Then
                    ' Answering No raises the area's error code (1409 for backup, 1509 for
                    ' restore) and forces Aborted, which ends the loop. Any other answer repeats
                    ' the action.
                    If BaseApp.Current.EventMan.Display() = Core.Log.enMsgBoxResult.No Then
                        BaseApp.Current.EventMan.Generate(iActionErrorCode)
                        LastStatus = enRANUActionStatus.Aborted
                    End If
                End If
#Disable Warning BC30716 ' Attenzione, mantengo l'operazione Bitwise Or.
            Loop Until LastStatus = enRANUActionStatus.OK Or LastStatus = enRANUActionStatus.Aborted Or ActionDelegate Is Nothing
#Enable Warning BC30716 ' Attenzione, mantengo l'operazione Bitwise Or.

            ' A status other than OK or Aborted reaches here only when the delegate was cleared,
            ' and then no message is displayed.
            buOk.Text = BaseApp.GetString("&Chiudi")
            buOk.Enabled = True
            picBarberBar.Visible = False
            If LastStatus = enRANUActionStatus.OK Then
                bReturn = True
                BaseApp.Current.EventMan.Display()
            ElseIf LastStatus = enRANUActionStatus.Aborted Then
                ' The save-log link is offered only after an abort.
                labLink01.Visible = True
                BaseApp.Current.EventMan.Display()
            End If
            ' From now on, clicking OK closes the form, because buOk_Click runs proAction only
            ' while DialogResult is None.
            buOk.DialogResult = Windows.Forms.DialogResult.OK
        End If

        Return bReturn
    End Function

    Private Sub frmBackupRestoreProgress_FormClosed(sender As Object, e As Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Unsubscribing stops the logger from writing into txtLog after the form is gone. The
        ' handler reference is then dropped.
        BaseApp.Current.GlobalLogger.UnSubscribe(Me)
        deleLogEventTriggeredDelegate = Nothing
    End Sub

    Private Sub frmBackupRestoreProgress_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Both buttons are disabled only during proAction, so closing is blocked only while the
        ' action runs.
        If buOk.Enabled = False And buCancel.Enabled = False Then e.Cancel = True
    End Sub

    Private Sub labLink01_LinkClicked(sender As Object, e As Windows.Forms.LinkLabelLinkClickedEventArgs) Handles labLink01.LinkClicked
        Dim bDone As Boolean = False
        ' The file name is the product internal code followed by "-log.txt". The file goes on the
        ' desktop and overwrites any earlier copy.
        Dim sFileName As String = String.Concat(BaseApp.Current.ProductInternalCode, "-log.txt")
        Dim sCompleteFileName As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, sFileName)

        Try
            Dim sLine01 As String = BaseApp.GetStringFormat("Questo file ha come nome '{0}' ed è stato salvato sul desktop.", sFileName)
            Dim sLine02 As String = BaseApp.GetString("Si prega di inviarlo all'assistenza Jallavik. Grazie.")

            Using oWriter As New IO.StreamWriter(sCompleteFileName, False, System.Text.Encoding.Default)
                oWriter.WriteLine(sLine01)
                oWriter.WriteLine(sLine02)
                oWriter.WriteLine()
                oWriter.Write(txtLog.Text)
            End Using

            bDone = True
        Catch ex As Exception
            bDone = False
            ' A write failure is logged as Critical under TargetArea, for example "Backup;Event".
            BaseApp.Current.GlobalLogger.Append(TargetArea, enGlobalLoggerSeverity.Critical, ex)
        Finally
            ' The link is hidden and the file opened only after a successful write, so after a
            ' failure the user can click again.
            If bDone Then
                labLink01.Visible = False
                BaseApp.OpenURL(sCompleteFileName)
            End If
        End Try
    End Sub

    Private Sub buOk_Click(sender As Object, e As EventArgs) Handles buOk.Click
        If buOk.DialogResult = Windows.Forms.DialogResult.None Then proAction()
    End Sub

    Private Sub buCancel_Click(sender As Object, e As EventArgs) Handles buCancel.Click
        ' Action returns Aborted. The button's DialogResult closes the dialog.
        byLastStatus = enRANUActionStatus.Aborted
    End Sub
#End Region
#Region "Constructors"
    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        Me.InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        buOk.DialogResult = Windows.Forms.DialogResult.None
        ' The area stays "Backup" until SetResources changes it.
        sTargetArea = "Backup"

        ' Design-time instances skip styling and the logger subscription.
        If BaseApp.DesignMode = False Then
            ' Assegnazione font di progetto, di form.
            BaseApp.FixDefaultFont(Me.Controls)

            ' Applico lo stile impostato a tutta la form.
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            ' A negative IndexPosition appends the text. Otherwise the text is inserted at that
            ' offset: a log of "abcd", with "X" at position 2, becomes "abXcd". The DoEvents calls
            ' before and after let the form repaint while the action blocks the UI thread.
            deleLogEventTriggeredDelegate = New ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)(
                Sub(sender As Object, e As ExtendedLogEventArgs)
                    Application.DoEvents()
                    If e.IndexPosition < 0 Then
                        txtLog.AppendText(e.Text)
                    Else
                        txtLog.Text = txtLog.Text.Insert(e.IndexPosition, e.Text)
                    End If
                    Application.DoEvents()
                End Sub)

            ' This registers the form as a listener and dumper; the handler built above is exposed
            ' through LogEventTriggeredDelegate.
            BaseApp.Current.GlobalLogger.Subscribe(Me)
        End If
    End Sub
#End Region
#Region "IBackupRestoreProgress Implementation"
    Public Property ActionDelegate As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) Implements IBackupRestoreProgress.ActionDelegate
        Protected Get
            ' The getter is protected, so outside code can assign the delegate but not read it.
            Return deleActionDelegate
        End Get
        Set(value As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs))
            deleActionDelegate = value
        End Set
    End Property

    Public Sub SetResources(ByVal sArea As String) Implements IBackupRestoreProgress.SetResources
        ' The comparison is exact and case-sensitive. Any other value keeps the designer's backup
        ' texts and error code 1409.
        If sArea = "Restore" Then
            Me.Text = BaseApp.GetString("Operazione di ripristino backup")
            Me.Icon = My.Resources.frmWizardRestoreDBICO
            picIco.Image = My.Resources.frmWizardRestoreDBs32
            labJunk.Text = BaseApp.GetStringFormat("Ripristino del database. {0}Svolgimento dell'operazione di ripristino ed eventuali errori avvenuti.", Environment.NewLine)
            txtLog.Text = BaseApp.GetString("Fai click su OK per avviare la procedura di ripristino.")
            iActionErrorCode = 1509
        Else
            iActionErrorCode = 1409
        End If

        ' The raw area name is stored here; the TargetArea getter appends ";Event", so "Restore"
        ' is reported as "Restore;Event".
        TargetArea = sArea
    End Sub

    Public Property LastStatus As enRANUActionStatus Implements IBackupRestoreProgress.LastStatus
        Get
            Return byLastStatus
        End Get
        Protected Set(value As enRANUActionStatus)
            byLastStatus = value
        End Set
    End Property

    Public Function Action() As enRANUActionStatus Implements IBackupRestoreProgress.Action
        ' If the dialog is closed before the action runs, Action returns Unknown.
        Me.ShowDialog()

        ' The status is read after the modal dialog closes. The cancel button sets Aborted
        ' directly.
        Return Me.LastStatus
    End Function
#End Region
#Region "IGlobalLoggerExtendedListener Implementation"
    Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
        Get
            ' No handler is offered for a cleared log.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property MinimalSeverity As Core.Log.enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            ' The listener always uses the global logger's own threshold.
            Return BaseApp.Current.GlobalLogger.MinimalSeverity
        End Get
    End Property

    Public Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
        Get
            Return String.Concat(sTargetArea, ";Event")
        End Get
        Protected Set(value As String)
            sTargetArea = value
        End Set
    End Property

    Public ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
    End Property
#End Region
#Region "IGlobalLoggerDumper Implementation"
    Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
        Get
            ' For example, "Backup;Event - " followed by the severity enum's name.
            Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
        End Get
    End Property

    Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
        Get
            ' The dump is the log text currently shown in the dialog.
            Return txtLog.Text
        End Get
    End Property
#End Region
#Region "IAppWinStyleWithGadgets Implementation"
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyleWithGadgets.TitleControls
        Get
            ' Only the title panel is handed over as a title control.
            Return New Control() {panTitolo}
        End Get
    End Property

    Public Property BarberBar As Image Implements IAppWinStyleWithGadgets.BarberBar
        Get
            ' The image is read from and written to the progress picture that proAction shows and
            ' hides.
            Return picBarberBar.Image
        End Get
        Set(value As Image)
            picBarberBar.Image = value
        End Set
    End Property
#End Region
End Class
End Namespace
