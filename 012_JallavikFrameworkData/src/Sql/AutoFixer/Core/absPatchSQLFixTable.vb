Imports System.Data.Common
Imports System.Data.SqlClient
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Sql.AutoFixer.Core

  ''' <summary>
  ''' Classe astratta che si occupa di controllare
  ''' che la tabella sia della dimensione corretta
  ''' rispetto allo standard, altrimenti effettua
  ''' il cambiamento
  ''' </summary>
  Public MustInherit Class absPatchSQLFixTable
    Inherits absPatchSQL

    ''' <summary>
    ''' Nome della tabella per cui eseguire i controlli
    ''' </summary>
    Public MustOverride ReadOnly Property TableName() As String

    ''' <summary>
    ''' Valore atteso del numero delle colonne per
    ''' la tabella indicata sulla base del DB
    ''' configurato per l'applicazione
    ''' </summary>
    Public MustOverride ReadOnly Property ExpectedColumns() As Int32

    ''' <summary>
    ''' Nome del file SQL da eseguire nel caso in
    ''' cui la tabella fosse inferiore al controllo
    ''' richiesto sulle colonne
    ''' </summary>
    Public MustOverride ReadOnly Property SQLFileName() As String

    ''' <summary>
    ''' Counts as one item: ItemCount 1, with ItemCurrent moving from 0 to 1 once the check and any
    ''' script have finished. The script runs only when the structure check fails, and not inside a
    ''' transaction here.
    ''' </summary>
    Public Overrides Function RunFix() As Boolean
      Dim boolSuccess As Boolean = False
      Dim iSuccessCount As Int32 = 0
      Try
        ItemCount = 1
        ItemCurrent = 0
        If Not proCheckTableStructureFromDatabase(TableName, ExpectedColumns) Then
          'da fixare
          boolSuccess = RunScript(SQLFileName)
          If boolSuccess Then
            iSuccessCount += 1
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La struttura della tabella '{0}' e' stata modificata correttamente.", TableName)
          Else
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Warning, "Errore in fase di modifica struttura per la tabella '{0}'!", TableName)
          End If
        Else
          iSuccessCount += 1
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "La tabella '{0}' risulta gia' della dimensione prevista ({1} colonne o superiore).", TableName, ExpectedColumns)
        End If
        ItemCurrent += 1
      Catch ex As Exception
        BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
      Finally
        ' The result comes from the counter, not boolSuccess. An exception before the increment
        ' yields False, and one after it yields True.
        boolSuccess = iSuccessCount = 1
      End Try
      Return boolSuccess
    End Function

  End Class

End Namespace
