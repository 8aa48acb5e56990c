Imports System.Data.Common
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data

<AutoFix(53, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Raccolta Predefinita sezioni", False, "CEMR02", "4.23.7")> _
Public Class patchDB_053_4230700
  Inherits absPatchSQLOnTransaction

#Region "Metodi per implementazione classe base"

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Regolamento (UE) 2023/1230: Raccolta Predefinita sezioni"
    End Get
  End Property

  'Restituisce una descrizione associata allo stesso
  Public Overrides ReadOnly Property DS As String
    Get
      Return String.Concat(CI, Environment.NewLine, _
                           "ID: 53; AN: 3277 ", Environment.NewLine, _
                           "- Assegnazione sezioni per le raccolte Predefinita e Default ")
    End Get
  End Property

  ''' <summary>
  ''' Indice della patch
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 53
    End Get
  End Property

  ''' <summary>
  ''' Codice del prodotto a cui la patch è dedicata
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property Prodotto As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Indica se la patch è 'compatibile' o meno.
  ''' Una patch compatibile potrà essere eseguita su un qualunque ambiente compatibile anche se è successiva o precedente.
  ''' ad es: patch compatibile; ambiente: 3.7.8 > patch: 4.0.0
  ''' ad es: patch NON compatibile; ambiente: 3.7.8 > patch: 4.0.0
  ''' ad es: patch NON compatibile; ambiente: 4.0.0 > patch: 3.7.8
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property IsCompatible As Boolean
    Get
      Return False
    End Get
  End Property

  'Versione
  '1 Main
  '2 Major
  '3 Minor
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1 : Return 4
        Case 2 : Return 23
        Case 3 : Return 7
        Case Else : Return 7
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Restituisce TRUE se la patch è stata eseguita correttamente.
  ''' Quindi alla prima esecuzione verrà effettivamente eseguita e al ritorno
  ''' verra' tornato TRUE.
  ''' Alle esecuzione successive la patch tornara' sempre TRUE senza piu' eseguire.
  ''' Se invece la patch ritorna FALSE allora verra' ripetuta fino ad essere eseguita
  ''' con successo (un solito errore deve essere gestito nel codice della patch stessa).
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Protected Overrides Function proRunFixOnTransaction(ByVal transTransaction As DbTransaction, factory As DataToolsFactory) As Boolean
    ' Runs six SQL commands, held as resources, on the given transaction. A failing Statistiche
    ' command is logged and skipped. Any other failure is rethrown, and the remaining commands
    ' never run.
    Dim bReturn As Boolean = True

    Dim iDestinationID As Byte = 32
    Dim iSomeLen As Byte = 73
    Dim iNumLen As Byte = 5

    ' The key is the name of the resource holding the SQL text and also picks the log wording.
    ' The value is the description shown in the log. An empty value makes the key itself the
    ' command text and never stops on error. Commands run in the order added, because the
    ' dictionary is only ever added to.
    Dim dicComandi As New Dictionary(Of String, String)

    'Statistiche
    dicComandi.Add("An3277_Statistiche_insert_1", "INSERT 'Predefinita' in Statistiche")
    dicComandi.Add("An3277_Statistiche_insert_2", "INSERT 'Default' in Statistiche")

    dicComandi.Add("An3277_Raccolta_insert_1", "INSERT 'Predefinita' in Raccolta")
    dicComandi.Add("An3277_Raccolta_insert_2", "INSERT 'Default' in Raccolta")
    dicComandi.Add("An3277_FascicoloTecnico_update_1", "UPDATE 'Predefinita' in FascicoloTecnico")
    dicComandi.Add("An3277_FascicoloTecnico_update_2", "UPDATE 'Default' in FascicoloTecnico")

    Me.ItemCount = dicComandi.Count
    Me.ItemCurrent = 0

    For Each dicItem As KeyValuePair(Of String, String) In dicComandi
      Dim sCommand As String = String.Empty
      Dim sSomething As String = String.Empty
      Dim sColumnFormat As String = String.Empty
      Dim bExitOnError As Boolean = True

      Me.ItemCurrent += 1

      If String.IsNullOrEmpty(dicItem.Value) Then
        'comando puntuale
        CurrentCommand = dicItem.Key

        sCommand = String.Empty
        sSomething = dicItem.Key
        sColumnFormat = "{0:00}/{1:00} {2}  {3}"
        bExitOnError = False

      Else
        CurrentCommand = My.Resources.ResourceManager.GetString(dicItem.Key)
        sCommand = dicItem.Key
        sSomething = dicItem.Value
        sColumnFormat = "{0:00}/{1:00} {2}: {3}"

        ' These substring tests depend on the lower-case "select", "insert" and "update" and on
        ' "Statistiche" as spelled in the keys.
        If sCommand.Contains("select") Or sCommand.Contains("Statistiche") Then
          bExitOnError = False
          bReturn = True
        End If
      End If

      Try
        Using com As DbCommand = factory.Activate(Of DbCommand)(CurrentCommand, transTransaction.Connection)
          ' Example for the third item: "03/06 ", then the key padded to 32, then ": ", then the
          ' description padded with dots to 73. ItemCurrent is already incremented here, so
          ' numbering starts at 01.
          Dim sFullRow As String = String.Format(sColumnFormat, Me.ItemCurrent, Me.ItemCount, _
                                                 sCommand.PadRight(iDestinationID), _
                                                 sSomething.PadRight(iSomeLen, "."c))

          com.Transaction = transTransaction
          ' 3600 seconds, which allows each command up to one hour.
          com.CommandTimeout = 3600

          BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info)
          BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, sFullRow)
          ' Select commands only write their result to the log; they change no rows and add to
          ' no total.
          If sCommand.Contains("select") Then
            'select
            BaseApp.Current.GlobalLogger.AppendLine("Autofix")
            Using reader As DbDataReader = com.ExecuteReader
              BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, reader)
              reader.Close()
            End Using
          Else
            'update o insert
            Dim iLines As Integer = proRunCommand(transTransaction.Connection, com)
            If sCommand.Contains("update") Then
              sFullRow = String.Format("{0} righe modificate{1}", iLines.ToString.PadLeft(iNumLen), Environment.NewLine)
              ' Only positive counts are added to the totals.
              If iLines > 0 Then Me.TotUpdate += iLines
            ElseIf sCommand.Contains("insert") Then
              sFullRow = String.Format("{0} righe aggiunte{1}", iLines.ToString.PadLeft(iNumLen), Environment.NewLine)
              If iLines > 0 Then Me.TotInsert += iLines
            Else
              sFullRow = String.Format("{0} righe coinvolte{1}", iLines.ToString.PadLeft(iNumLen), Environment.NewLine)
            End If
            BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Info, sFullRow)

          End If

        End Using

      Catch ex As Exception
        ' Ends the log row started before the failure.
        BaseApp.Current.GlobalLogger.AppendLine("Autofix")
        If bExitOnError Then
          ' Rethrowing leaves the loop, so later commands in the dictionary are not attempted.
          Throw ex
        Else
          BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
        End If
      End Try

    Next

    Return bReturn
  End Function

#End Region

End Class
