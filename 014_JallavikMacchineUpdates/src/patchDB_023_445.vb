' Runs the single script UPD000023.SQL, described in DS as adding a string split function for SQL
' queries, and reports progress as one step. intScript records whether the script succeeded, and
' the Finally block derives the result from it. Either an exception or a False from RunScript
' gives False.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Funzione per lo split delle stringhe
''' </summary>
''' <remarks></remarks>
<AutoFix(23, "Versione 4.4.5 - Miglioramento prestazioni in fase di copia", False, "CEMR02", True)>
Public Class patchDB_023_445
  Inherits absPatchSQL

  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.4.5 - Miglioramento prestazioni in fase di copia"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 23; AN: 969" & Environment.NewLine & _
        "Aggiunte funzione per lo split delle stringhe nelle query SQL"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 23
    End Get
  End Property
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property
  ''' <summary>
  ''' Index 1, 2 and any other give 4, 4 and 5, the 4.4.5 in CI.
  ''' </summary>
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4
        Case 2
          Return 4
        Case Else
          Return 5
      End Select
    End Get
  End Property

  Public Overrides Function RunFix() As Boolean
    Dim boReturn As Boolean = False
    Dim intScript As Integer = 0

    Try
      ' Creazione della funzione per lo split delle stringhe
      '-----------------------------------------------------------------------------------------
      ItemCount = 1
      ItemCurrent = 0
      ' ItemCurrent moves to 1 even when RunScript returns False; only an exception leaves it at
      ' 0.
      boReturn = RunScript("UPD000023.SQL")
      If boReturn Then intScript += 1
      ItemCurrent = 1

    Catch ex As Exception
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    Finally
      ' Overrides the value assigned from RunScript: intScript 1 gives True, 0 gives False.
      boReturn = (intScript = 1)
    End Try

    Return boReturn
  End Function

End Class
