Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

''' <summary>
''' Classe di autopatch #009
''' </summary>
''' <remarks>03/12/2012 - Versione 4.1.5</remarks>
<AutoFix(9, "Versione 4.1.5 - Condizioni operative personalizzate inserite dall'utente", False, "CEMR02", True)> _
Public Class patchDB_009_415
  Inherits absPatchSQLFixTable

#Region "Override delle proprieta'"

  ''' <summary>
  ''' Restituisce o imposta il titolo dell'AutoFix (obbligatorio)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      ' Same text as the AutoFix attribute; DS starts with it.
      Return "Versione 4.1.5 - Condizioni operative personalizzate inserite dall'utente"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta la descrizione dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      ' Built from CI, so a change to the title also changes the first description line.
      Return Me.CI & Environment.NewLine & _
             "ID: 9; AN: 782" & Environment.NewLine & _
             "Aggiunta colonna 'Condizioni' nella tabella docFTASSchedaVR"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero ID dell'AutoFix (obbligatorio"
  ''' </summary>
  ''' <returns>Numero intero</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 9
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il codice prodotto dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property Prodotto() As String
    Get
      Return "CEMR02"
    End Get
  End Property

  ''' <summary>
  ''' Imposta il numero di versione del programma, file o database soggetto al controllo
  ''' </summary>
  ''' <param name="byIndice">Identificativo del pezzo di versione (1..4)</param>
  ''' <returns>Valore numerico da 0 a 255</returns>
  ''' <remarks>12/05/2008</remarks>
  Public Overrides ReadOnly Property Version(ByVal byIndice As Byte) As Byte
    Get
      ' Index 3, and any other index beyond 2, returns 5, so the patch applies to database
      ' 4.1.5.
      Select Case byIndice
        Case 1 : Return 4 'Il database DEVE essere 4.x.x
        Case 2 : Return 1 'Il database DEVE essere x.1.x
        Case Else : Return 5 'Il database DEVE essere x.x.5
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Restituisce il nome della tabella da modificare
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property TableName() As String
    Get
      ' Patch 010 works on the same table, so its expected column count builds on this one.
      Return "docFTASSchedaVR"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero previsto di colonne
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ExpectedColumns() As Integer
    Get
      ' This patch expects 15 columns. Patch 010 expects 17 on the same table after its two
      ' further columns, so both values must move together if the table changes.
      Return 15
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il nome delle query sql da importare
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property SQLFileName() As String
    Get
      ' Patch 010 uses UPD000010.SQL on this same table.
      Return "UPD000009.SQL"
    End Get
  End Property

#End Region

End Class
