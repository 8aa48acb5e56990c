Imports System.Data
Imports Jallavik.Framework.Data.Common.AutoFixer.Core
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework
Imports System.Data.Common
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters

''' -----------------------------------------------------------------------------
''' Class	 : patchDB_054_4230700
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Import parziale tabelle
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
<AutoFix(54, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Documentazione Tecnica (italiano)", False, "CEMR02", "4.23.7")> _
Public Class patchDB_054_4230700
  Inherits absPatchSQLImportTables

#Region "Metodi per implementazione classe base"

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Regolamento (UE) 2023/1230: Documentazione Tecnica (italiano)"
    End Get
  End Property

  Public Overrides ReadOnly Property DS As String
    Get
      'Suggerimento: 
      'per velocizzare la creazione dei log associati ad ogni patches, quando si crea una nuova patches 
      '     F8 seleziona tutto questo testo (suggerimento) e poi incolla;
      '     CTR-H sostituisci NUMPATCH con il numero da assegnare alla patches e NOMEPATCH con la descrizione data alla patches 
      Return String.Concat(CI, Environment.NewLine, _
                            "ID: 54; AN: 3277 ", Environment.NewLine, _
                            "- Importazione sezioni per le raccolte del Regolamento (UE) 2023/1230 (italiano) ")
    End Get
  End Property


  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 54
    End Get
  End Property

  Public Overrides ReadOnly Property Prodotto As String
    Get
      Return "CEMR02"
    End Get
  End Property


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

#Region "Metodi Specifici della singola patch"

  ''' <summary>
  ''' Restituisci il nomes del file sorgente
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property SourceFileName As String
    Get
      ' Archive holding the source rows for the tables named in SourceTableNames.
      Return "UPD000054.zip"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce i nomi delle tabelle da aggiornare
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property SourceTableNames As String()
    Get
      ' Each name must have a matching Case in both proFillBySourceGuid and
      ' proUpdateDestination. A name without one reaches Case Else, loads and writes nothing,
      ' and returns 0.
      Return {"Raccolta",
              "FascicoloTecnico"
             }

    End Get
  End Property

  ''' <summary>
  ''' Indica l'utente impostato nel campo 'Creazione.UtenteCreazione'
  ''' Questo deve essere standard per questo tipo di regole
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property UtenteCreazioneCI As String
    Get
      ' This value is stamped as both creation and modification user, because UtenteModificaCI
      ' returns it too.
      Return "CEM4230700"
    End Get
  End Property

  ''' <summary>
  ''' Indica l'utente impostato nel campo 'Modifica.UtenteModifica'
  ''' Questo deve essere standard per questo tipo di regole
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property UtenteModificaCI As String
    Get
      Return UtenteCreazioneCI
    End Get
  End Property


  ''' <summary>
  ''' Effettua il fill sulle tabella di DEST associate ai GUID Orig 
  ''' valgono le relazioni DB presenti su DEST
  ''' Questa specifica funziona semplifica e generalizza l'aggiornamento
  ''' e' consigliabile renderla generalizzata nella classe astratta
  ''' </summary>
  ''' <param name="sSourceTableName">Nome della tabella da trattare (spesso e inserita hard-coded twice nel caller)</param>
  ''' <param name="gSourceGuid">Guid da filtrare</param>
  ''' <param name="dsDestination">DS di destinazione</param>
  ''' <param name="tableDestination">Object associata alla tabella da aggiornare (spesso inserita in modo statico dalla Patches)</param>
  ''' <returns></returns>
  ''' <remarks>
  ''' Va modificata per ogni Patches rispetto alle tabelle da allineare e alle rispettive relazioni
  ''' </remarks>
  Protected Overrides Function proFillBySourceGuid(sSourceTableName As String, _
                                                   gSourceGuid As Guid, _
                                                   dsDestination As Datasets.cemfuDataSet, _
                                                   tableDestination As DataTable) As Integer
    ' Returns the number of destination rows loaded for this GUID. 0 means no matching row
    ' exists, or the table name has no Case.
    Dim iReturn As Integer = 0

    Select Case sSourceTableName

      Case "Raccolta"
        Using taDest As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
          ' With ClearBeforeFill off, each call adds its rows to dsDestination.Raccolta. Rows
          ' loaded for earlier GUIDs stay in the table instead of being discarded.
          taDest.ClearBeforeFill = False
          ' qui ogni tabella va filtrata per ogni record GUID di ing nella tabella orig
          iReturn = taDest.FillByItem(dsDestination.Raccolta, gSourceGuid)
        End Using

      Case "FascicoloTecnico"
        Using taDest As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
          ' Same accumulation for FascicoloTecnico, so one dataset collects the rows for every
          ' source GUID.
          taDest.ClearBeforeFill = False
          iReturn = taDest.FillByGUID(dsDestination.FascicoloTecnico, gSourceGuid)
        End Using

      Case Else
        'nulla

    End Select

    Return iReturn
  End Function

  ''' <summary>
  ''' Aggiorna materialmente le tabelle coinvolte nella procedure di allineamento
  ''' </summary>
  ''' <param name="sSourceTableName">Nome della tabella da trattare (spesso e inserita hard-coded twice nel caller)</param>
  ''' <param name="dsDestination">DS di destinazione</param>
  ''' <param name="tableDestination">Object associata alla tabella da aggiornare (spesso inserita in modo statico dalla Patches)</param>
  ''' <returns></returns>
  ''' <remarks>
  ''' Serve a  ridare ritorno al layer Update, da personalizzzare x tabella rispetto alla Patches
  ''' </remarks>
  Protected Overrides Function proUpdateDestination(sSourceTableName As String, _
                                                   dsDestination As Datasets.cemfuDataSet, _
                                                   tableDestination As DataTable) As Integer
    ' Writes every pending insert, update and delete of the named DataTable through a fresh
    ' adapter. Returns the rows affected, or 0 for a name without a Case.
    Dim iReturn As Integer = 0

    ' questa parte può essere paramtrizzata e spostata a livello BASE per venir trattata in Automatioco
    Select Case sSourceTableName

      Case "Raccolta"
        Using taDest As New cemfuDataSetTableAdapters.RaccoltaTableAdapter
          iReturn = taDest.Update(dsDestination.Raccolta)

        End Using

      Case "FascicoloTecnico"
        Using taDest As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
          iReturn = taDest.Update(dsDestination.FascicoloTecnico)

        End Using

      Case Else
        'nulla
    End Select

    Return iReturn
  End Function

#End Region

End Class
