Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

''' <summary>
''' Classe di autopatch #011
''' </summary>
''' <remarks>28/06/2013 - Versione 4.1.9</remarks>
<AutoFix(11, "Versione 4.1.9 - Campo ""altre direttive"" nella dichiarazione di conformita'", False, "CEMR02", True)> _
Public Class patchDB_011_419
  Inherits absPatchSQLFixTable

#Region "Override delle proprieta'"

  ''' <summary>
  ''' Restituisce o imposta il titolo dell'AutoFix (obbligatorio)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      ' The doubled quotes produce literal quote marks, the same text as in the AutoFix
      ' attribute.
      Return "Versione 4.1.9 - Campo ""altre direttive"" nella dichiarazione di conformita'"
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
             "ID: 11; AN: 846" & Environment.NewLine & _
             "Aggiunta colonna 'AltreDirettive' nella tabella docFTDC"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero ID dell'AutoFix (obbligatorio"
  ''' </summary>
  ''' <returns>Numero intero</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 11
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
      ' Index 3, and any other index beyond 2, returns 9, so the patch applies to database
      ' 4.1.9. Patch 012 targets the same version.
      Select Case byIndice
        Case 1 : Return 4 'Il database DEVE essere 4.x.x
        Case 2 : Return 1 'Il database DEVE essere x.1.x
        Case Else : Return 9 'Il database DEVE essere x.x.9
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
      ' Unlike patches 009 and 010, this one changes docFTDC rather than docFTASSchedaVR.
      Return "docFTDC"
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
      ' The column count expected on docFTDC; it is unrelated to the docFTASSchedaVR counts of
      ' patches 009 and 010.
      Return 30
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
      Return "UPD000011.SQL"
    End Get
  End Property

#End Region

End Class
