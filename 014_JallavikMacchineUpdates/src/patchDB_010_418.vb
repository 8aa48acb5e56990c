Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

''' <summary>
''' Classe di autopatch #010
''' </summary>
''' <remarks>22/12/2012 - Versione 4.1.8</remarks>
<AutoFix(10, "Versione 4.1.8 - Stima del rischio con PL e SIL", False, "CEMR02", True)> _
Public Class patchDB_010_418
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
      Return "Versione 4.1.8 - Stima del rischio con PL e SIL"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta la descrizione dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      ' Lists the two columns counted in the step from 15 to 17 in ExpectedColumns.
      Return Me.CI & Environment.NewLine & _
             "ID: 10; AN: 839" & Environment.NewLine & _
             "Aggiunta colonna 'NoteStimaRischioIniziale' nella tabella docFTASSchedaVR" & Environment.NewLine & _
             "Aggiunta colonna 'NoteStimaRischioFinale' nella tabella docFTASSchedaVR"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero ID dell'AutoFix (obbligatorio"
  ''' </summary>
  ''' <returns>Numero intero</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 10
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
      ' Index 3, and any other index beyond 2, returns 8, so the patch applies to database
      ' 4.1.8.
      Select Case byIndice
        Case 1 : Return 4 'Il database DEVE essere 4.x.x
        Case 2 : Return 1 'Il database DEVE essere x.1.x
        Case Else : Return 8 'Il database DEVE essere x.x.8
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
      ' Same table as patch 009, whose count of 15 this patch extends.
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
      ' Patch 009 leaves 15 columns and this patch names two more: 15 + 2 = 17.
      Return 17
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
      ' Script for this step; patch 009 uses UPD000009.SQL on the same table.
      Return "UPD000010.SQL"
    End Get
  End Property

#End Region

End Class
