' Declares a patch with no code of its own. It inherits absPatchSQLFixTable and supplies
' identification data plus three values: the table Norma, the column count 11 and the script file
' UPD000018.SQL.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Aggiungo colonne 'TipoCheckList' nella tabella Norma
''' </summary>
''' <remarks></remarks>
<AutoFix(18, "Versione 4.3.7 - Valutazione in forma check list", False, "CEMR02", True)>
Public Class patchDB_018_437
  Inherits absPatchSQLFixTable


  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.3.7 - Valutazione in forma check list"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 18; AN: 1125" & Environment.NewLine & _
        "Aggiunta colonne 'TipoCheckList' nella tabella Norma"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 18
    End Get
  End Property
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property
  ''' <summary>
  ''' Index 1, 2 and any other give 4, 3 and 7, the 4.3.7 in CI. patchDB_019_437 returns the same
  ''' triple.
  ''' </summary>
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      Select Case byIndice
        Case 1
          Return 4
        Case 2
          Return 3
        Case Else
          Return 7
      End Select
    End Get
  End Property
  Public Overrides ReadOnly Property TableName As String
    Get
      Return "Norma"
    End Get
  End Property
  Public Overrides ReadOnly Property ExpectedColumns As Integer
    Get
      Return 11
    End Get
  End Property
  Public Overrides ReadOnly Property SQLFileName As String
    Get
      Return "UPD000018.SQL"
    End Get
  End Property

End Class
