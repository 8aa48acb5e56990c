Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data.Sql.AutoFixer.Core

''' <summary>
''' Follow-up to patch 52 that adds one column to docFTDF through a single SQL script.
''' </summary>
<AutoFix(57, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Modalità trasmissione per Dichiarazione Incorporazione", False, "CEMR02", "4.23.07.30", True)> _
Public Class patchDB_057_4230730
  Inherits absPatchSQLFixTable

#Region "Metodi per implementazione classe base"

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Regolamento (UE) 2023/1230: Struttura database"
    End Get
  End Property

  'Restituisce una descrizione associata al backup
  Public Overrides ReadOnly Property DS As String
    Get
      Return String.Concat(CI, Environment.NewLine, _
                           "ID: 57; AN: 3305 ", Environment.NewLine, _
                           "- Aggiunta nuova colonna nella tabella 'docFTDF' ")
    End Get
  End Property

  ''' <summary>
  ''' Indice della patch
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 57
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

#End Region

#Region "Metodi specifici della singola patch"

  ''' <summary>
  ''' Nome della tabella da modificare
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property TableName As String
    Get
      ' docFTDF is the table already widened by patch 52.
      Return "docFTDF"
    End Get
  End Property

  ''' <summary>
  ''' Numeri di campi attesi
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ExpectedColumns As Integer
    Get
      ' Patch 52 expects 25 columns for docFTDF. The count of 26 here accounts for the one
      ' column this patch adds. A later patch adding more columns needs a higher count of its
      ' own.
      Return 26
    End Get
  End Property

  ''' <summary>
  ''' Nome del file SQL da eseguire
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property SQLFileName As String
    Get
      ' Script holding the column addition for docFTDF.
      Return "UPD000057.sql"
    End Get
  End Property

#End Region

End Class
