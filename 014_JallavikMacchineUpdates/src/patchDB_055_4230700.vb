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
''' Class	 : patchDB_055_4230700
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Import parziale tabelle
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
<AutoFix(55, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Implementazione RESS (italiano)", False, "CEMR02", "4.23.7")> _
Public Class patchDB_055_4230700
  Inherits absPatchSQLImportTables

#Region "Metodi per implementazione classe base"

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Regolamento (UE) 2023/1230: Implementazione RESS (italiano)"
    End Get
  End Property

  Public Overrides ReadOnly Property DS As String
    Get
      'Suggerimento: 
      'per velocizzare la creazione dei log associati ad ogni patches, quando si crea una nuova patches 
      '     F8 seleziona tutto questo testo (suggerimento) e poi incolla;
      '     CTR-H sostituisci NUMPATCH con il numero da assegnare alla patches e NOMEPATCH con la descrizione data alla patches 
      Return String.Concat(CI, Environment.NewLine, _
                            "ID: 55; AN: 3274 ", Environment.NewLine, _
                            "- Importazione RESS del Regolamento (UE) 2023/1230 (italiano) ")
    End Get
  End Property


  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 55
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
      ' Archive holding the source rows for Norma and Requisito.
      Return "UPD000055.zip"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce i nomi delle tabelle da aggiornare
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property SourceTableNames As String()
    Get
      ' Each name must match a Case in both proFillBySourceGuid and proUpdateDestination. An
      ' unmatched name falls to Case Else, and both methods return 0 without touching the
      ' dataset.
      Return {"Norma",
              "Requisito"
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
      ' returns it unchanged.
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
    ' Returns the rows loaded for this GUID. 0 means the destination has no such row, or the
    ' table name has no Case.
    Dim iReturn As Integer = 0

    ' questa parte può essere paramtrizzata e spostata a livello BASE per venir trattata in Automatioco
    Select Case sSourceTableName

      Case "Norma"
        Using taDest As New cemfuDataSetTableAdapters.NormaTableAdapter
          ' With ClearBeforeFill off, successive calls append to dsDestination.Norma. Otherwise
          ' each fill would drop the rows loaded for earlier GUIDs.
          taDest.ClearBeforeFill = False
          ' Norma rows are looked up by FillByNormaGUID, filtered on the single source GUID.
          iReturn = taDest.FillByNormaGUID(dsDestination.Norma, gSourceGuid)

        End Using

      Case "Requisito"
        Using taDest As New cemfuDataSetTableAdapters.RequisitoTableAdapter
          ' The same append behaviour applies to dsDestination.Requisito across calls.
          taDest.ClearBeforeFill = False
          iReturn = taDest.FillByRequisitoGUID(dsDestination.Requisito, gSourceGuid)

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
    ' Writes all pending changes of the named DataTable and returns the rows affected. Returns 0
    ' when the name has no Case.
    Dim iReturn As Integer = 0

    ' questa parte può essere paramtrizzata e spostata a livello BASE per venir trattata in Automatioco
    Select Case sSourceTableName

      Case "Norma"
        Using taDest As New cemfuDataSetTableAdapters.NormaTableAdapter

          ' Rows added or changed in dsDestination.Norma since the fills are written here.
          iReturn = taDest.Update(dsDestination.Norma)

        End Using

      Case "Requisito"
        Using taDest As New cemfuDataSetTableAdapters.RequisitoTableAdapter

          iReturn = taDest.Update(dsDestination.Requisito)

        End Using


      Case Else
        'nulla

    End Select

    Return iReturn
  End Function

#End Region

End Class
