Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports System.Data.SqlClient
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql

''' <summary>
''' Schema patch in two steps. Step 1 brings seven tables up to their expected column counts. Step
''' 2 adds foreign keys to five of them. Each item runs its SQL script only when its check fails,
''' so a rerun after a partial failure repeats only the items still missing.
''' </summary>
<AutoFix(52, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Struttura database", False, "CEMR02", "4.23.7", True)> _
Public Class patchDB_052_4230700
  Inherits absPatchSQL

#Region "Metodi di gestione interna"

  ''' <summary>
  ''' Table delle relazioni, caricata on demand
  ''' </summary>
  ''' <remarks></remarks>
  Private tableRelations As DataTable = Nothing

  ''' <summary>
  ''' Conta le relazioni della tabelle cercando sempre la sua chiave primaria.
  ''' In caso di ritorno << 0 vuol dire che c'è stato un errore di comunicazione col database (query non valida)
  ''' </summary>
  ''' <param name="sTableName"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Private Function priCheckRelations(sTableName As String) As Integer
    ' Returns 0 for an empty name or when no relation rows match. Returns Int32.MinValue when
    ' loading or filtering throws. The caller treats any value below its minimum as missing
    ' relations, and that includes Int32.MinValue.
    Dim iReturn As Integer = 0

    Try
      If Not String.IsNullOrEmpty(sTableName) Then
        ' The relation table is loaded on the first call and cached for the rest of the run.
        ' Later counts come from that snapshot, not from the database.
        If Me.tableRelations Is Nothing Then Me.tableRelations = proLoadRelationsFromDatabase()

        If Me.tableRelations IsNot Nothing Then
          ' The table name goes between quotes in a DataTable.Select expression. The names
          ' passed here are fixed literals without quotes.
          Dim sFilter As String = String.Format(" K_Table = '{0}' ", sTableName)
          Dim aRelations As DataRow() = Me.tableRelations.Select(sFilter)

          If aRelations IsNot Nothing AndAlso aRelations.Length > 0 Then
            iReturn = aRelations.Length
          End If
        End If
      End If
    Catch ex As Exception
      iReturn = Int32.MinValue
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return iReturn
  End Function

#End Region

#Region "Meteodi per implementazione classe base"

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Regolamento (UE) 2023/1230: Struttura database"
    End Get
  End Property

  'Restituisce una descrizione associata allo stesso
  Public Overrides ReadOnly Property DS As String
    Get
      Return String.Concat(CI, Environment.NewLine, _
                           "ID: 52; AN: 3277;3283;3284;3290 ", Environment.NewLine, _
                           "- Aggiunta nuova tabella 'Raccolta' ", Environment.NewLine, _
                           "- Aggiunta nuova colonna 'GUIDP_Raccolta' nella tabella 'FascicoloTecnico' ", Environment.NewLine, _
                           "- Aggiunta nuova colonna 'GUIDP_Raccolta' nella tabella 'norPericolo' ", Environment.NewLine, _
                           "- Aggiunta nuova colonna 'GUIDP_Raccolta' nella tabella 'norCartello' ", Environment.NewLine, _
                           "- Aggiunta nuova colonna 'GUIDF_fraBlob' nella tabella 'Macchina' ", Environment.NewLine, _
                           "- Aggiunte nuove colonne nella tabella 'docFTDC' ", Environment.NewLine, _
                           "- Aggiunte nuove colonne nella tabella 'docFTDF' ", Environment.NewLine, _
                           "- Aggiunte nuove relazioni di chiave esterna per la tabella 'Raccolta' ", Environment.NewLine, _
                           "- Aggiunta nuova relazione di chiave esterna per la tabella 'FascicoloTecnico' ", Environment.NewLine, _
                           "- Aggiunta nuova relazione di chiave esterna per la tabella 'norPericolo' ", Environment.NewLine, _
                           "- Aggiunta nuova relazione di chiave esterna per la tabella 'norCartello' ", Environment.NewLine, _
                           "- Aggiunta nuova relazione di chiave esterna per la tabella 'Macchina' ")
    End Get
  End Property

  ''' <summary>
  ''' Indice della patch
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 52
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
  Public Overrides Function RunFix() As Boolean
    Dim bTrovati As Boolean = False

    Dim iAttesi As Integer = 0

    ' The script name is built from step, two-digit index and table name. Example: step 1, index
    ' 2 gives "UPD000052-1-02-norPericolo.sql". Reordering or renaming an array entry changes
    ' which script file is requested.
    Dim sSQL As String = "UPD000052-{0}-{1:00}-{2}.sql"
    Dim sFileName As String = String.Empty

    Try
      'colonne attese
      'ordine come indicato sopra
      Dim aTables As String() = {"Raccolta", "FascicoloTecnico", "norPericolo", "norCartello", "Macchina", "docFTDC", "docFTDF"}
      ' aTables pairs by index with aExpectedColumns, and aDaVerificare pairs with aMinRelation.
      ' docFTDC and docFTDF get a column check only, with no relation check.
      Dim aDaVerificare As String() = {"Raccolta", "FascicoloTecnico", "norPericolo", "norCartello", "Macchina"}
      'aggiornamento del 01.09.2023
      Dim aExpectedColumns As Integer() = {8, 12, 21, 22, 23, 35, 25}
      Dim aMinRelation As Integer() = {2, 3, 3, 4, 4}

      'STEP 1: creazione tabella e update campo
      Dim StepID As Integer = 1

      ' 7 structure items plus 5 relation items makes 12. The Finally block requires the same
      ' total for success.
      Me.ItemCount = aTables.Length + aDaVerificare.Length

      Dim t As Integer
      Dim iExpectedColumns As Integer
      Dim sTableName As String
      Dim ptrTableName As String

      Me.ItemCurrent = 0
      ' The bound of 6 matches the seven entries of aTables and aExpectedColumns. Adding a table
      ' means changing this bound, ItemCount and the total of 12 together.
      For t = 0 To 6 'aTables.Length - 1
        'STEP 1.1
        sTableName = aTables(t)
        iExpectedColumns = aExpectedColumns(t)

        ' When the check passes, no script runs and the item still counts as done. The log reads
        ' a pass as the expected column count or more.
        If Not proCheckTableStructureFromDatabase(sTableName, iExpectedColumns) Then
          'RUN SCRIPT
          sFileName = String.Format(sSQL, StepID, t, sTableName)
          bTrovati = MyBase.RunScript(sFileName)

          If bTrovati Then
            iAttesi += 1

            ' Index 0 is Raccolta, the table this patch creates; the other tables only gain
            ' columns.
            ptrTableName = (If(t = 0, "aggiunta", "modificata"))
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                          "La tabella '{0}' e' stata {1} correttamente.", sTableName, ptrTableName)
          Else
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                          "Errore in fase di modifica struttura per la tabella '{0}'!", sTableName)
          End If

        Else
          'PATCH giagìà aggiornata
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                        "La tabella '{0}' risulta gia' della dimensione prevista ({1} colonne o superiore).", _
                                                        sTableName, iExpectedColumns.ToString)
          iAttesi += 1
        End If

        Me.ItemCurrent += 1
      Next

      'STEP 2: verifiche relazioni
      StepID = 2

      Dim r As Integer
      Dim iMinRelation As Integer

      For r = 0 To 4 'aDaVerificare.Length - 1
        sTableName = aDaVerificare(r)
        iMinRelation = aMinRelation(r)

        Dim iCurRelation As Integer = priCheckRelations(sTableName)

        ' A failed lookup returns Int32.MinValue, which also lands here, so the script runs.
        If iCurRelation < iMinRelation Then
          'esegue i comandi

          'RUN SCRIPT
          sFileName = String.Format(sSQL, StepID, r, sTableName)
          bTrovati = MyBase.RunScript(sFileName)

          If bTrovati Then
            iAttesi += 1
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                          "Le relazioni per la tabella '{0}' sono state create correttamente.", sTableName)
          Else
            BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                          "Errore in fase di modifica relazioni per la tabella '{0}'!", sTableName)
          End If
        Else
          'PATCH giagìà aggiornata
          BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                        "La tabella '{0}' possiede gia' {1} relazioni su {2} relazioni previste con altre tabelle.", sTableName, iCurRelation, iMinRelation)
          iAttesi += 1
        End If

        Me.ItemCurrent += 1
      Next

    Catch ex As Exception
      'errore bloccante, stampa su log
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Fatal, ex)

    Finally
      'ritorna ok solo se trovati tutti
      bTrovati = (iAttesi = 12)
    End Try

    ' The Finally block overwrites bTrovati, so the result is True only when all 12 items were
    ' counted. An exception or a failed script leaves the count short and returns False, and the
    ' patch is run again later.
    Return bTrovati
  End Function

#End Region


End Class
