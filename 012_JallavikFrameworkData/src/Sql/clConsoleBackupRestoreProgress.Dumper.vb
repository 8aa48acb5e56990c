' What the event dump asks of every extended logger listener (IGlobalLoggerDumper, through
' IGlobalLoggerExtendedListener), for the console progress of backup and restore.
Imports Jallavik.Framework.Core.Log

Namespace Sql
  Partial Public Class clConsoleBackupRestoreProgress
    Implements IGlobalLoggerDumper

    Public ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
      Get
        Return String.Format("{0} - {1}", TargetArea, MinimalSeverity)
      End Get
    End Property

    ''' <summary>The text went to the console as it came: nothing is kept to dump.</summary>
    Public ReadOnly Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
      Get
        Return String.Empty
      End Get
    End Property
  End Class
End Namespace
