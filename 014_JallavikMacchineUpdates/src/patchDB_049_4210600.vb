#Region " Option "

Option Explicit On
Option Infer Off
Option Strict On

#End Region

#Region " Imports "

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.dbProviderManager
Imports Jallavik.Framework.Data.Common

#End Region

#Region " DB 49 CEM "

''' <summary>
''' [DB 49] Jallavik 4.21.06 - Nuovo documento 'limiti macchina'
''' </summary>
<AutoFixer.Core.AutoFix(49, "Versione 4.21.06 - Nuovo documento 'limiti macchina'", False, "CEMR02", "4.7.4", True)>
Public Class patchDB_049_4210600
  Inherits Framework.Data.Sql.AutoFixer.Core.absPatchSQL

#Region " Declarations "

  ''' <summary>
  ''' [DB 49] Jallavik 4.21.06 - Nuovo documento 'limiti macchina'
  ''' </summary>
  Const pkCI As String = "Nuovo documento 'limiti macchina'"

  ''' <summary>
  ''' Relazioni lette dal database
  ''' </summary>
  Private tableRelations As DataTable = Nothing

#End Region

#Region " Properties "

  ''' <summary>
  ''' Configuration Item della patch
  ''' </summary>
  Public Overrides ReadOnly Property CI() As String
    Get
      Return pkCI
    End Get
  End Property

  ''' <summary>
  ''' Breve Descrizione della patch
  ''' </summary>
  Public Overrides ReadOnly Property DS() As String
    Get
      Return Me.CI & _
             Environment.NewLine & _
             "ID: 49; AN: 3156" & _
             Environment.NewLine & _
             "- Nuovo documento 'limiti macchina' "
    End Get
  End Property

  ''' <summary>
  ''' ID della patch
  ''' </summary>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 49
    End Get
  End Property

  ''' <summary>
  ''' Ritorna il nome del prodotto che contiene questa patch.
  ''' </summary>
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Questa proprietà definisce se questa patch è compatibile con le versioni inferiori rispetto a quella corrente
  ''' </summary>
  Public Overrides ReadOnly Property IsCompatible() As Boolean
    Get
      Return False
    End Get
  End Property

  ''' <summary>
  ''' Versione prevista per l'assembly di riferimento <b>CEMR02.exe</b> per <b>compatibilità</b> con la patch.
  ''' </summary>
  ''' <param name="byIndice">
  ''' <b>Indice = 1</b>, versione principale del prodotto, corrispondente al primo numero della versione<br/>
  ''' <b>Indice = 2</b>, release del prodotto, corrispondente al primo numero della versione<br/>
  ''' <b>Indice = 3</b>, fix o rilascio secondario, corrispondente al primo numero della versione
  ''' </param>
  ''' <value>
  ''' Ritorna l'informazione richiesta per ogni valore di <b>Indice</b>.<br/>
  '''<br/>
  ''' <b>Indice = 1</b>, ritorna <b>4</b> (corrispondente a '<b>4</b>.21.06')<br/>
  ''' <b>Indice = 2</b>, ritorna <b>21</b> (corrispondente a 4.'<b>21</b>'.06)<br/>
  ''' <b>Indice = 3</b>, ritorna <b>6</b> (corrispondente a 4.21.'<b>6</b>')
  ''' </value>
  Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 04
        Case 2
          Return 21
        Case Else
          ' Any index other than 1 or 2, including 0, returns 6.
          Return 6
      End Select
    End Get
  End Property

#End Region

#Region " Implementation "

  ''' <summary>
  ''' Esegui la patch sul database
  ''' </summary>
  ''' <returns>
  ''' <para>
  ''' Ritorna TRUE se i risultati ottenuti sono validi 
  ''' (verrà eseguita la procedura di aggiornamento del database)
  ''' </para>
  ''' Ritorna FALSE se i risultati non sono validi 
  ''' (verrà annullata l'operazione e non verrà aggiornato il database)
  ''' </returns>
  Public Overrides Function RunFix() As Boolean

    ' #######################################################
    ' ### INIZIO
    ' ###

#Region " Check Prerequisiti "

    Dim bReturn As Boolean = False
    Dim iRecordSaved As Integer = 0
    Dim sTable As String = "docFTLM"

#End Region ' Check Prerequisiti

    Try

      ' #######################################################
      ' ### TABELLE
      ' ###

#Region " Tabelle "

      Dim _DataSetUPD As New DataSet

      ' Two steps, table structure then relations, each advance ItemCurrent by 1 whatever their
      ' outcome.
      Me.ItemCount = 2
      Me.ItemCurrent = 0


      ' Create/patch table structure
      If Not Me.proCheckTableStructureFromDatabase(sTable, 10) Then
        ' Execute the script if needed
        bReturn = MyBase.RunScript("UPD000049a.SQL")

        If bReturn Then
          ' A step counts as done both when its script succeeds and when the check finds it
          ' already satisfied.
          iRecordSaved += 1

          App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                    "La tabella '{0}' e' stata modificata correttamente.", _
                                                    sTable)
        Else
          App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                    "Errore in fase di modifica struttura per la tabella '{0}'!", _
                                                    sTable)
        End If
      Else
        App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                  "La tabella '{0}' risulta gia' della dimensione prevista ({1} colonne o superiore).", _
                                                  sTable, (10).ToString())
        iRecordSaved += 1
      End If
      Me.ItemCurrent = Me.ItemCurrent + 1


      ' #######################################################
      ' ### RELAZIONI
      ' ###

#Region " Relazioni "
      ' Check relations structure
      If Not Me.priCheckRelations(sTable) Then
        ' Execute the script if needed
        bReturn = MyBase.RunScript("UPD000049b.SQL")

        If bReturn Then
          iRecordSaved += 1

          App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                    "Le relazioni per la tabella '{0}' sono state create correttamente.", _
                                                    sTable)
        Else
          App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Critical, _
                                                    "Errore in fase di modifica relazioni per la tabella '{0}'!", _
                                                    sTable)
        End If
      Else
        App.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, _
                                                  "La tabella '{0}' possiede gia' delle relazioni con altre tabelle.", _
                                                  sTable)
        iRecordSaved += 1
      End If

      Me.ItemCurrent = Me.ItemCurrent + 1

#End Region ' Relazioni

#End Region ' Tabelle

    Catch ex As Exception
      App.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    Finally
      bReturn = (iRecordSaved = 2)
    End Try

    ' #######################################################
    ' ### FINE
    ' ###


    Return bReturn
  End Function

#End Region ' Implementation

#Region " Private "

  ''' <summary>
  ''' Ritorna TRUE se le relazioni verso la tabella indicata sono presenti
  ''' </summary>
  ''' <param name="sTableName">Nome della tabella da verificare</param>
  ''' <returns>Booleano</returns>
  ''' <remarks>
  ''' PRE-CHECK:
  ''' - Utilizzare sempre questo metodo all'interno del metodo che esegue la patch (this.RunFix) e NON all'interno del IsApplicable
  ''' - Verificare che l'utente corrente abbia almeno i permessi di READ (meglio se i permessi di ADMIN o DBO)
  ''' </remarks>
  Private Function priCheckRelations(ByVal sTableName As String) As Boolean
    ' Returns True when at least one loaded relation has K_Table equal to the given name. An
    ' empty name, a failed load or any exception returns False, which makes RunFix run the
    ' relation script.
    Dim ret As Boolean = False
    Try
      If Not String.IsNullOrEmpty(sTableName) Then

        ' Relations are read from the database once per patch instance and then reused. Changes
        ' made by a script after the first call are not seen by later calls.
        If tableRelations Is Nothing Then
          tableRelations = Me.proLoadRelationsFromDatabase()
        End If

        If tableRelations IsNot Nothing Then
          Dim sFilter As String = String.Format(" K_Table = '{0}' ", sTableName)
          Dim rels() As DataRow = tableRelations.Select(sFilter)

          ' Any matching relation counts; which tables it links to is not checked.
          If rels IsNot Nothing AndAlso rels.Length > 0 Then
            ret = True
          End If
        End If
      End If
    Catch ex As Exception
      ret = False

      App.Current.GlobalLogger.Append("Autofix", _
                                      enGlobalLoggerSeverity.Critical, _
                                      ex)
    End Try
    Return ret
  End Function

#End Region

End Class

#End Region ' DB 49 CEM
