#Region " Imports "

Option Explicit On
Option Infer Off
Option Strict On

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Common.AutoFixer
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.Core
Imports Jallavik.Macchine.Datasets
Imports System.IO

#End Region

#Region " patchDB_045_489 "

''' <summary>
''' Fix per il database.
''' </summary>
''' <remarks>
''' </remarks>
<AutoFixAttribute(45, "Versione 4.8.9 - Sessioni di lavoro", False, "CEMR02", "4.7.4", True)> _
Public Class patchDB_045_489
  Inherits absPatchSQLFixTable

#Region " Properties "

  ''' <summary>
  ''' Descrizione dell'AutoFix.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Sessioni di lavoro"
    End Get
  End Property

  ''' <summary>
  ''' Descrizione estesa dell'AutoFix.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      Dim stbDescription As String = String.Concat(Me.CI, System.Environment.NewLine, _
                                                   "ID: 45; AN: 759; 2670", System.Environment.NewLine, _
                                                   "- Dashboard: widget dell'ultima sessione di lavoro dell'utente", System.Environment.NewLine, _
                                                   "- Errore classificazione pericoli generati da radiazioni nella raccolta 'General'")
      Return stbDescription
    End Get
  End Property

  ''' <summary>
  ''' Restituisce l'ID dell'AutoFix.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 45
    End Get
  End Property

  ''' <summary>
  ''' Prodotto di riferimento.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' Questo valore viene utilizzato per raggruppare i fix per prodotto.
  ''' E' consigliabile utilizzare costanti definite su una classe globale condivisa 
  ''' dalle varie dll Jallavik, in modo da mantenere un'univocità nei nomi utilizzati.
  ''' Ad esempio: Jallavik.Framework.App.BaseApp.cnsPrdModuloBase, oppure 
  ''' Jallavik.DiD.Data.dtmdiddsDziDoc.cnsPrdModuloBase
  ''' </remarks>
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Indicizzatore che permette di recuperare le versioni 
  ''' necessarie per l'applicazione del fix.
  ''' </summary>
  ''' <param name="byIndice"></param>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' L'indice 0 indica la versione MINIMA richiesta, mentre le versioni
  ''' superiori possono essere utilizzate per altri scopi: ad esempio l'indice
  ''' 1 può indicare la versione MASSIMA, oltre la quale il fix viene ignorato.
  ''' </remarks>
  Default Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      ' Index 1 gives 4, index 2 gives 8 and every other index, index 0 included, gives 9.
      ' Together these read as 4.8.9, the version in the attribute title.
      Select Case byIndice
        Case 1
          Return 4 ' Master 04.00.00
        Case 2
          Return 8 ' Master 04.08.00
        Case Else
          Return 9
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Numero di colonne nella tabella per l'aggiornamento
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property ExpectedColumns() As Integer
    Get
      Return 8
    End Get
  End Property

  ''' <summary>
  ''' Nome della tabella su cui effettuare il controllo
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property TableName() As String
    Get
      Return "UtenteSessione"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce il nome del file SQL da eseguire per l'aggiornamento.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides ReadOnly Property SQLFileName() As String
    Get
      Return "UPD000045.sql"
    End Get
  End Property

#End Region

#Region " Methods "

  ''' <summary>
  ''' Esegue il fix.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks>
  ''' </remarks>
  Public Overrides Function RunFix() As Boolean
    Dim blnAns As Boolean = False
    Try
      Dim intAff As Integer = 0
      ' Titles are matched by fixed GUID only. A row missing from the database adds 0 to the
      ' count, so the log reports how many of the two rows were actually renamed, from 0 to 2.
      intAff = Me.RunCommand("UPDATE norPericolo SET Titolo = 'Radiation 1' WHERE GUID = '1b9b9cc0-31a9-450f-80e2-bbea005d02ef' ")
      ' The second count is added to the first, so with both rows present the log shows 2. If
      ' the first UPDATE throws, this one and the log line are both skipped.
      intAff = Me.RunCommand("UPDATE norPericolo SET Titolo = 'Radiation 2' WHERE GUID = 'e675f0f1-8000-432f-9e44-15f450296b63' ") + intAff
      ' Log
      BaseApp.Current.GlobalLogger.AppendFormatLine("Autofix", enGlobalLoggerSeverity.Info, "Modificato titolo per {0} pericoli della raccolta 'General'", CStr(intAff))
    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    Finally
      ' The base fix runs in Finally, so it runs even when the title updates throw. Its result
      ' alone becomes the return value, and the outcome of the title updates never changes it.
      blnAns = MyBase.RunFix()
    End Try
    Return blnAns
  End Function

#End Region

End Class

#End Region
