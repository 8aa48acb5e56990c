' Declares a patch with no code of its own. It inherits absPatchSQLFixTable and supplies
' identification data plus three values: the table docFTDC, the column count 32 and the script
' file UPD000022.SQL. It shares version 4.4.5 with patchDB_023_445.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Aggiunte colonne 'flNorma03', 'flNorma04' alla tabella 'docFTDC'
''' </summary>
''' <remarks></remarks>
<AutoFix(22, "Versione 4.4.5 - Direttive ATEX e PED inserite nella Dichiarazione di Conformità", False, "CEMR02", True)>
Public Class patchDB_022_445
  Inherits absPatchSQLFixTable

  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.4.5 - Direttive ATEX e PED inserite nella Dichiarazione di Conformità"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 22; AN: 1213" & Environment.NewLine & _
        "Aggiunte colonne 'flNorma03', 'flNorma04' alla tabella 'docFTDC'"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 22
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
  Public Overrides ReadOnly Property TableName As String
    Get
      Return "docFTDC"
    End Get
  End Property
  Public Overrides ReadOnly Property ExpectedColumns As Integer
    Get
      Return 32
    End Get
  End Property
  Public Overrides ReadOnly Property SQLFileName As String
    Get
      Return "UPD000022.SQL"
    End Get
  End Property


End Class
