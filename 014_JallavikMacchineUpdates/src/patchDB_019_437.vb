' Registers patch 19 with identification data only. RunFix returns True at once and does not touch
' the database. The patch shares its CI text and version 4.3.7 with patchDB_018_437.
Imports System.Data.SqlClient
Imports Jallavik.Framework
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Framework.Data.Common.AutoFixer.Core

''' <summary>
''' Aggiunta tabella 'relVRRequisito' e relative relazioni
''' </summary>
''' <remarks></remarks>
<AutoFix(19, "Versione 4.3.7 - Valutazione in forma check list", False, "CEMR02", True)>
Public Class patchDB_019_437
  Inherits absPatchSQL

  Public Overrides ReadOnly Property CI() As String
    Get
      Return "Versione 4.3.7 - Valutazione in forma check list"
    End Get
  End Property
  Public Overrides ReadOnly Property DS() As String
    Get
      Return CI & Environment.NewLine & "ID: 19; AN: 1125" & Environment.NewLine & _
        "Aggiunta tabella 'relVRRequisito' e relative relazioni"
    End Get
  End Property
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 19
    End Get
  End Property
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property
  ''' <summary>
  ''' Index 1, 2 and any other give 4, 3 and 7.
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
  ''' <summary>
  ''' Returning True at once lets the patch report success with no work done in this method.
  ''' </summary>
  Public Overrides Function RunFix() As Boolean
    Return True
  End Function


End Class
