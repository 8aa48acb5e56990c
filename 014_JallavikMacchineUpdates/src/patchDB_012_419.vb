Imports Jallavik.Framework.Data.Sql.AutoFixer.Core
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Macchine.Datasets

''' <summary>
''' Classe di autopatch #012
''' </summary>
''' <remarks>17/07/2013 - Versione 4.1.9</remarks>
<AutoFix(12, "Versione 4.1.9 - Aggiornamento sezioni predefinite Fascicolo Tecnico", False, "CEMR02")> _
Public Class patchDB_012_419
  Inherits absPatchSQL

#Region "Override delle proprieta'"

  ''' <summary>
  ''' Restituisce o imposta il titolo dell'AutoFix (obbligatorio)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property CI() As String
    Get
      ' Same text as the AutoFix attribute; DS starts with it.
      Return "Versione 4.1.9 - Aggiornamento sezioni predefinite Fascicolo Tecnico"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta la descrizione dell'AutoFix (facoltativo)
  ''' </summary>
  ''' <returns>Stringa di testo</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property DS() As String
    Get
      Return Me.CI & Environment.NewLine & _
             "ID: 12; AN: 868" & Environment.NewLine & _
             "Dicitura cartella RESS All. I Dir. 98/37/CE sostituita con RESS All. I Dir. 2006/42/CE;"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce o imposta il numero ID dell'AutoFix (obbligatorio"
  ''' </summary>
  ''' <returns>Numero intero</returns>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property ID() As Integer
    Get
      Return 12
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
      ' Same database version, 4.1.9, as patch 011.
      Select Case byIndice
        Case 1 : Return 4 'Il database DEVE essere 4.x.x
        Case 2 : Return 1 'Il database DEVE essere x.1.x
        Case Else : Return 9 'Il database DEVE essere x.x.9
      End Select
    End Get
  End Property

#End Region

#Region "Override delle funzioni"

  ''' <summary>
  ''' Funzione principale e obbligatoria che implementa il fix
  ''' </summary>
  ''' <returns>True se corretto</returns>
  ''' <remarks></remarks>
  Public Overrides Function RunFix() As Boolean
    ' Becomes True once the update call returns, even when the section is missing or already
    ' renamed. Only an exception leaves it False.
    Dim bResult As Boolean = False

    Try

      Dim guRES As Guid = Guid.Empty

      'Definizione del dataset 
      Dim dsXML As New cemfuDataSet

      'Carico i dati dal database sulla tabella delle sezioni FT
      Using taSez As cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter = _
            New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter()
        ' Loads the whole section table, so the lookup below finds the fixed section row in
        ' memory.
        taSez.Fill(dsXML.FascicoloTecnico)
      End Using

      'Cerco la sezione che contiene i riferimenti alle norme armonizzate d'interesse...
      guRES = New Guid("7a8bafb5-e75b-4835-aed9-9efa62024640")
      ' The section is identified by a fixed GUID. Its title is replaced only when, trimmed and
      ' upper-cased, it still reads the old 98/37/CE text. A title edited by the user or already
      ' renamed is left as it is, so a rerun changes nothing.
      Dim dRES As cemfuDataSet.FascicoloTecnicoRow = dsXML.FascicoloTecnico.FindByGUID(guRES)

      'Mi assicuro che la sezione esista...
      If dRES IsNot Nothing AndAlso _
        (Not dRES.IsTitoloNull) AndAlso _
        (dRES.Titolo.ToUpper.Trim = "RESS ALL. I DIR. 98/37/CE") Then
        'Sostituisco direttiva macchine 98/37/CE devprecata...
        dRES.Titolo = "RESS All. I Dir. 2006/42/CE"
      End If

      'Aggiorno il database...
      Using taSez As cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter = _
            New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter()
        ' Only ModifiedCurrent rows are sent. At most the one renamed section is written, and
        ' nothing at all when no rename happened.
        taSez.Update(dsXML.FascicoloTecnico.Select(String.Empty, _
                                                   String.Empty, _
                                                   DataViewRowState.ModifiedCurrent))
      End Using

      'Completato...
      bResult = True

    Catch ex As Exception
      ' Logged and reported as False. If the exception came before the update call, no row was
      ' written.
      BaseApp.Current.GlobalLogger.Append("Autofix", enGlobalLoggerSeverity.Critical, ex)
    End Try

    Return bResult

  End Function

#End Region

End Class
