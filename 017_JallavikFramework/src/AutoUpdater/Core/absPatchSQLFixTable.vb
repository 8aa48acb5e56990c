Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>
    ''' Una patch che imposta un numero minimo di colonne in una tabella SQL.
    ''' Si possono aggiungere colonne ma non rimuovere.
    ''' </summary>
    Public MustInherit Class absPatchSQLFixTable
        Inherits Jallavik.Framework.AutoUpdater.Core.absPatchSQL

        ''' <summary>
        ''' Numero di colonne attese.
        ''' </summary>
        Public MustOverride ReadOnly Property ExpectedColumns() As Integer

        ''' <summary>
        ''' Nome della tabella
        ''' </summary>
        Public MustOverride ReadOnly Property TableName() As String

        ''' <summary>
        ''' Nome del file SQL (file DB) da cui verra' eseguito lo script
        ''' </summary>
        Public MustOverride ReadOnly Property SQLFileName() As String

        ''' <summary>
        ''' A single-step patch: ItemCount is 1, and success means ItemCurrent reached it.
        ''' ItemCurrent does so either after the script runs correctly or when the table already
        ''' passes the check.
        ''' </summary>
        Public Overrides Function RunFix() As Boolean
            Dim bFixato As Boolean = False

            Try
                ItemCount = 1
                ItemCurrent = 0

                ' The script runs only when the structure check fails. Per the class summary, a
                ' table with more columns than expected is left alone.
                If Not proCheckTableStructureFromDatabase(TableName, ExpectedColumns) Then
                    'Facciamo il fix
                    bFixato = Me.RunScript(SQLFileName)

                    If bFixato Then
                        'Successo
                        BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, _
                                                                      "La struttura della tabella '{0}' e' stata modificata correttamente.", TableName)
                        ItemCurrent = ItemCount
                    Else
                        'Fallimento
                        BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Warning, _
                                                            "Errore in fase di modifica struttura per la tabella '{0}'!", TableName)
                    End If
                Else
                    'Nulla da fare
                    BaseApp.Current.GlobalLogger.AppendFormatLine(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Info, _
                                                                  "La tabella '{0}' risulta gia' della dimensione prevista ({1} colonne o superiore).", TableName, ExpectedColumns)
                    ItemCurrent = ItemCount
                End If

                bFixato = (ItemCurrent = ItemCount)


            Catch ex As Exception
                ' Exceptions are logged but not rethrown. The caller receives the value bFixato
                ' held when the exception occurred.
                BaseApp.Current.GlobalLogger.Append(enGlobalLoggerSubject.Autofix, enGlobalLoggerSeverity.Critical, ex)
            End Try

            Return bFixato
        End Function

    End Class

End Namespace
