' Brings the docScheda table to the expected schema by running script UPD000042.SQL when the table
' has fewer than 44 columns. RunFix reads only the column schema, through a SqlDataAdapter on the
' patch connection string. A table with 44 or more columns is left alone and counts as success, so
' running the patch again does not reapply the script. Progress moves to 1 of 1 only on success,
' and any exception is logged as critical and makes the result False.
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core

<AutoFix(42, "Versione 2015.5 - Funzione dicitura per documento di trasporto", False, "ADRFUL")>
Public Class patchDB_042_201505
  Inherits absPatchSQL

  Overrides ReadOnly Property CI As String
    Get
      Return "Versione 2015.5 - Funzione dicitura per documento di trasporto"
    End Get
  End Property

  Overrides ReadOnly Property DS As String
    Get
      Return CI & Environment.NewLine & _
             "ID:   42" & Environment.NewLine & _
             "AN:  996 - Funzione dicitura per documento di trasporto" & Environment.NewLine & _
             "AN: 2135 - Eccezione non gestita in fase di compilazione Tremcards Rifiuto con CALVIVAN 200131 e ONU 3480"
    End Get
  End Property

  Overrides ReadOnly Property ID As Integer
    Get
      Return 42
    End Get
  End Property

  Overrides ReadOnly Property Prodotto As String
    Get
      Return "ADRFUL"
    End Get
  End Property

  Overrides Function RunFix() As Boolean
    Dim bReturn As Boolean = True

    Try
      Dim dsCheck As New DataSet

      Me.ItemCount = 1
      Me.ItemCurrent = 0

      Using da As New Global.System.Data.SqlClient.SqlDataAdapter(" SELECT * FROM dbo.docScheda ", Me.ConnectionString)
        ' FillSchema with SchemaType.Source reads the column definitions from the database without
        ' loading any rows. The table arrives as the first table in dsCheck.
        da.FillSchema(dsCheck, SchemaType.Source)
      End Using

      ' Example: a table with 41 columns triggers the script, while one with 44 or more is treated
      ' as up to date.
      If dsCheck.Tables(0).Columns.Count < 44 Then
        ' Numero colonne previsto e' pari a 44!
        bReturn = Me.RunScript("UPD000042.SQL")

        If bReturn Then
          BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                  Log.enGlobalLoggerSeverity.Info,
                                                  "Aggiornato lo schema della tabella 'docScheda'")
        Else
          BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                  Log.enGlobalLoggerSeverity.Critical,
                                                  "Impossibile aggiornare lo schema della tabella 'docScheda'!")
        End If

      Else
        BaseApp.Current.GlobalLogger.AppendLine("Autofix",
                                                Log.enGlobalLoggerSeverity.Info,
                                                "Lo schema della tabella 'docScheda' risulta essere aggiornato")
        bReturn = True
      End If

      ' Progress stays at 0 when the script failed.
      If bReturn Then ItemCurrent = 1

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix",
                                          Log.enGlobalLoggerSeverity.Critical,
                                          ex)
      bReturn = False
    End Try

    Return bReturn
  End Function

  ''' <summary>
  ''' Index 1 yields 8, index 2 yields 5 and any other index yields 0.
  ''' </summary>
  Default Public Overrides ReadOnly Property Version(byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1 : Return 8
        Case 2 : Return 5
        Case Else : Return 0
      End Select
    End Get
  End Property

End Class
