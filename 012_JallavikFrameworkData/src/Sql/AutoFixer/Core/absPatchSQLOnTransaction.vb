' Opens a separate "Autofix" connection through the DataToolsFactory for the configured database
' type, starts one transaction and passes it, with the factory, to the subclass's
' proRunFixOnTransaction. The Boolean that method returns decides, in the Finally block, whether
' the transaction is committed or rolled back. Every exception path forces that result to False,
' so any failure undoes all the changes. CurrentCommand, ItemCurrent/ItemCount and the Tot*
' counters are state that subclasses update through protected setters: the error log reads the
' first three, and the commit message reads the counters.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Sql.AutoFixer.Core

  ''' Classe astratta per definire una patch che deve
  ''' essere effettuata tramite chiamate DB
  ''' che devono essere incapsulate in una transazione
  Public MustInherit Class absPatchSQLOnTransaction
    Inherits absPatchSQL

    ''' <summary>
    ''' Text of the command being run; whatever it holds when an exception occurs is written to the
    ''' log.
    ''' </summary>
    Private sCurrentCommand As String = String.Empty

    Public Overridable Property CurrentCommand() As String
      Get
        Return sCurrentCommand
      End Get
      Protected Set(value As String)
        sCurrentCommand = value
      End Set
    End Property

    ''' <summary>
    ''' Like TotInsert and TotDelete below, this counter is read here only to build the totals line
    ''' logged after a commit.
    ''' </summary>
    Private iTotUpdate As Integer = 0

    Public Overridable Property TotUpdate() As Integer
      Get
        Return iTotUpdate
      End Get
      Protected Set(value As Integer)
        iTotUpdate = value
      End Set
    End Property

    Private iTotInsert As Integer = 0

    Public Overridable Property TotInsert() As Integer
      Get
        Return iTotInsert
      End Get
      Protected Set(value As Integer)
        iTotInsert = value
      End Set
    End Property

    Private iTotDelete As Integer = 0

    Public Overridable Property TotDelete() As Integer
      Get
        Return iTotDelete
      End Get
      Protected Set(value As Integer)
        iTotDelete = value
      End Set
    End Property

    ''' <summary>
    '''   Metodo astratto che esegue il lavoro, all'interno
    '''   di una transazione
    ''' </summary>
    Protected MustOverride Function proRunFixOnTransaction(ByVal transTransaction As DbTransaction, factory As DataToolsFactory) As Boolean

    ''' <summary>
    ''' Returns True only when the subclass reported success and the commit completed without an
    ''' exception.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
      Dim boolReturn As Boolean = False
      Try
        Dim factory As DataToolsFactory
        ' The same factory creates the connection and is handed to the subclass, so its commands
        ' use the same provider as the transaction.
        factory = DataToolsFactory.Current(ConnectionMan.DatabaseType)
        ' Takes the connection string of the "Autofix" entry and opens a new connection for this
        ' run alone.
        Using cn As DbConnection = factory.Activate(Of DbConnection)(ConnectionMan.MyConnection("Autofix").ConnectionString)
          cn.Open()
          Using cmBegin As DbTransaction = cn.BeginTransaction()
            Try
              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Iniziata transazione con livello di isolamento {0}", cmBegin.IsolationLevel.ToString())
              boolReturn = proRunFixOnTransaction(cmBegin, factory)
            Catch sqlex As SqlClient.SqlException
              boolReturn = False
              BaseApp.Current.GlobalLogger.AppendLine("Autofix")
              ' Gives the failing command's position, for example "3/10" when ItemCurrent is 3 and
              ' ItemCount is 10.
              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Il comando {0}/{1} ha sollevato un'eccezione SQL: ", ItemCurrent, ItemCount)
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, CurrentCommand & Environment.NewLine)
              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Numero eccezione: {0}", sqlex.Number.ToString())
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, sqlex)
            Catch ex As DbException
              boolReturn = False
              BaseApp.Current.GlobalLogger.AppendLine("Autofix")
              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Il comando {0}/{1} ha sollevato un'eccezione DB: ", ItemCurrent, ItemCount)
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, CurrentCommand & Environment.NewLine)
              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Numero eccezione: {0}", ex.ErrorCode.ToString())
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            Catch ex As Exception
              boolReturn = False
              BaseApp.Current.GlobalLogger.AppendLine("Autofix")
              BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Critical, "Si è verificato un errore non previsto")
              BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Il comando {0}/{1} probabilmente non è stato eseguito: ", ItemCurrent, ItemCount)
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, CurrentCommand & Environment.NewLine)
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
            Finally
              If cmBegin IsNot Nothing Then
                ' Exceptions set boolReturn to False, so a commit happens only when the subclass
                ' returned True without throwing.
                If boolReturn Then
                  cmBegin.Commit()
                  BaseApp.Current.GlobalLogger.AppendLine("Autofix")
                  BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Info, "Eseguita commit della transazione")
                  BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "In totale aggiunte {0} righe, modificate {1} righe, eliminate {2} righe", TotInsert, TotUpdate, TotDelete)
                Else
                  ' Undoes everything the subclass did on this transaction, including the commands
                  ' that had already succeeded.
                  cmBegin.Rollback()
                  BaseApp.Current.GlobalLogger.AppendLine("Autofix")
                  BaseApp.Current.GlobalLogger.AppendLine("Autofix", enGlobalLoggerSeverity.Warning, "Eseguita rollback della transazione: tutte le modifiche annullate")
                End If
              End If
            End Try
          End Using
          If cn.State = ConnectionState.Open Then
            cn.Close()
          End If
        End Using
      Catch sqlex As SqlClient.SqlException
        boolReturn = False
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Numero eccezione: {0}", sqlex.Number.ToString())
        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, sqlex)
      Catch ex As DbException
        boolReturn = False
        BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, "Numero eccezione: {0}", ex.ErrorCode.ToString())
        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      Catch ex As Exception
        boolReturn = False
        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      End Try
      ' Assigning to the function name sets the value the function returns.
      RunFix = boolReturn
    End Function
  End Class

End Namespace
