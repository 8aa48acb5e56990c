' Shows backup or restore progress on the console. It subscribes itself to the global logger as a
' listener, so each log event it receives is written to the console while a caller-supplied
' ActionDelegate runs. SetResources should be called before Action, because it picks the area that
' TargetArea reports to the logger and sets the error code. Action keeps invoking the delegate
' with fresh arguments until it reports OK or Failed, then unsubscribes and returns the last
' status.
Imports System.Console
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Sql
  ''' <summary>
  '''     Classe che visualizza lo stato di avanzamento
  '''     del Backup o del Restore su Console
  ''' </summary>
  Partial Public Class clConsoleBackupRestoreProgress
    Implements Jallavik.Framework.Core.Log.IGlobalLoggerExtendedListener,
               IBackupRestoreProgress

    ''' <summary>
    ''' Defaults to 1409, the value SetResources also uses for any area other than "Restore".
    ''' </summary>
    Private iActionErrorCode As Integer = 1409

    ''' <summary>
    ''' Callers set this through the public setter. The getter is protected, so only this class and
    ''' its subclasses can read it back.
    ''' </summary>
    Private deleActionDelegate As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) = Nothing

    Private byLastStatus As enRANUActionStatus = enRANUActionStatus.Unknown

    Private sTargetArea As String = "Backup"

    ''' <summary>
    ''' Callback handed to the logger. It writes each event's text exactly as received and adds no
    ''' newline.
    ''' </summary>
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) =
        New ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) _
        (Sub(sender, e)
           Console.Write(e.Text)
         End Sub)

    Public Property ActionDelegate As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs) Implements IBackupRestoreProgress.ActionDelegate
      Protected Get
        Return deleActionDelegate
      End Get
      Set(value As BackupRestoreRANUActionEventHandler(Of BackupRestoreRANUActionEventArgs))
        deleActionDelegate = value
      End Set
    End Property

    ''' <summary>
    '''     Definisce le risorse necessarie per lavorare come
    '''     supporto al Backup/Restore
    ''' </summary>
    ''' <param name="sArea"></param>
    Public Sub SetResources(ByVal sArea As String) Implements IBackupRestoreProgress.SetResources
      If sArea = "Restore" Then
        ' Any other value, including Nothing, falls through to 1409.
        iActionErrorCode = 1509
      Else
        iActionErrorCode = 1409
      End If

      ' The raw area is stored. The getter appends ";Event", so "Restore" is read back as
      ' "Restore;Event".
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

    ''' <summary>
    '''     Esegue le azioni di questa classe
    ''' </summary>
    Public Function Action() As enRANUActionStatus Implements IBackupRestoreProgress.Action
      'ci iscriviamo alle tracce dei loggers
      BaseApp.Current.GlobalLogger.Subscribe(Me)
      ' Subscription happens before the Try, and unsubscription is in Finally, so the listener is
      ' removed even if the delegate throws.
      Try

      ' With no delegate the loop is skipped, and Action returns whatever LastStatus already held
      ' (Unknown at first).
      If ActionDelegate IsNot Nothing Then
        LastStatus = enRANUActionStatus.Unknown
        Do
          ' Each pass starts from Unknown, so the delegate must set Status on every call. Any
          ' other value repeats the invocation.
          Dim args As New BackupRestoreRANUActionEventArgs
          args.Status = enRANUActionStatus.Unknown

          ActionDelegate.Invoke(Me, args)

          ' The loop also ends if the delegate is cleared through the public setter while running.
          LastStatus = args.Status
        Loop Until LastStatus = enRANUActionStatus.OK Or LastStatus = enRANUActionStatus.Failed Or ActionDelegate Is Nothing
      End If

      Finally
      'ci disiscriviamo dalle tracce dei loggers
      BaseApp.Current.GlobalLogger.UnSubscribe(Me)
      End Try

      ' Once Action has run, LogEventTriggeredDelegate returns Nothing for any later subscription.
      deleLogEventTriggeredDelegate = Nothing

      Action = LastStatus
    End Function

    Public ReadOnly Property ApplyFormatMask As Boolean
      Get
        Return False
      End Get
    End Property

    Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
      Get
        Return Nothing
      End Get
    End Property

    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
      Get
        ' Follows the global logger's own threshold instead of keeping a separate one.
        Return BaseApp.Current.GlobalLogger.MinimalSeverity
      End Get
    End Property

    Public Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
      Get
        Return sTargetArea & ";Event"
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

  End Class
End Namespace
