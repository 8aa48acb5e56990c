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
''' Class	 : patchDB_056_4230700
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Import parziale tabelle
''' </summary>
''' <remarks>
''' </remarks>
''' -----------------------------------------------------------------------------
<AutoFix(56, "Versione 4.23.07 - Regolamento (UE) 2023/1230: Nuovi schemi per valutazioni del rischio di tipo AR1/AR2/CR2 (italiano)", False, "CEMR02", "4.23.7")> _
Public Class patchDB_056_4230700
  Inherits absPatchSQLImportTables

#Region "Metodi per implementazione classe base"

  Public Overrides ReadOnly Property CI As String
    Get
      Return "Regolamento (UE) 2023/1230: Nuovi schemi per valutazioni del rischio di tipo AR1/AR2/CR2 (italiano)"
    End Get
  End Property

  Public Overrides ReadOnly Property DS As String
    Get
      'Suggerimento: 
      'per velocizzare la creazione dei log associati ad ogni patches, quando si crea una nuova patches 
      '     F8 seleziona tutto questo testo (suggerimento) e poi incolla;
      '     CTR-H sostituisci NUMPATCH con il numero da assegnare alla patches e NOMEPATCH con la descrizione data alla patches 
      Return String.Concat(CI, Environment.NewLine, _
                            "ID: 56; AN: 3278 ", Environment.NewLine, _
                            "- Importazione Regolamento (UE) 2023/1230: Nuovi schemi per valutazioni del rischio di tipo AR1/AR2/CR2 (italiano) ")

    End Get
  End Property


  Public Overrides ReadOnly Property ID As Integer
    Get
      Return 56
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
      ' Archive holding the source rows for the five tables named in SourceTableNames.
      Return "UPD000056.zip"
    End Get
  End Property

  ''' <summary>
  ''' Restituisce i nomi delle tabelle da aggiornare
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides ReadOnly Property SourceTableNames As String()
    Get
      ' Each name must have a matching Case in both proFillBySourceGuid and
      ' proUpdateDestination. A name without one falls to Case Else, loads nothing, writes
      ' nothing and returns 0. FascicoloTecnico is also imported by patch 54 through the same
      ' FillByGUID query.
      Return {"FascicoloTecnico",
              "docFTVR",
              "docFTVRScheda",
               "docFTVRSchedaAR",
              "docFTVRSchedaARCampo"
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
    ' Returns the number of destination rows loaded for this GUID. 0 means no matching row
    ' exists, or the table name has no Case.
    Dim iReturn As Integer = 0

    ' questa parte può essere paramtrizzata e spostata a livello BASE per venir trattata in Automatioco
    Select Case sSourceTableName

      Case "FascicoloTecnico"
        Using taDest As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
          ' With ClearBeforeFill off, every call appends to its table in dsDestination. The
          ' dataset therefore ends up holding the rows for all source GUIDs, not just the last
          ' one.
          taDest.ClearBeforeFill = False
          iReturn = taDest.FillByGUID(dsDestination.FascicoloTecnico, gSourceGuid)
        End Using

      Case "docFTVR"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRTableAdapter
          taDest.ClearBeforeFill = False
          ' The four docFTVR tables are all loaded through FillByItem. FascicoloTecnico alone
          ' uses FillByGUID.
          iReturn = taDest.FillByItem(dsDestination.docFTVR, gSourceGuid)
        End Using

      Case "docFTVRScheda"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
          taDest.ClearBeforeFill = False
          iReturn = taDest.FillByItem(dsDestination.docFTVRScheda, gSourceGuid)
        End Using

      Case "docFTVRSchedaAR"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
          taDest.ClearBeforeFill = False
          iReturn = taDest.FillByItem(dsDestination.docFTVRSchedaAR, gSourceGuid)
        End Using

      Case "docFTVRSchedaARCampo"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
          taDest.ClearBeforeFill = False
          iReturn = taDest.FillByItem(dsDestination.docFTVRSchedaARCampo, gSourceGuid)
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

      Case "FascicoloTecnico"
        Using taDest As New cemfuDataSetTableAdapters.FascicoloTecnicoTableAdapter
          ' Each table is written by its own adapter call, so a failure in one table does not
          ' undo tables already written by earlier calls of this method.
          iReturn = taDest.Update(dsDestination.FascicoloTecnico)
        End Using

      Case "docFTVR"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRTableAdapter
          iReturn = taDest.Update(dsDestination.docFTVR)
        End Using

      Case "docFTVRScheda"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRSchedaTableAdapter
          iReturn = taDest.Update(dsDestination.docFTVRScheda)
        End Using

      Case "docFTVRSchedaAR"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRSchedaARTableAdapter
          iReturn = taDest.Update(dsDestination.docFTVRSchedaAR)
        End Using

      Case "docFTVRSchedaARCampo"
        Using taDest As New cemfuDataSetTableAdapters.docFTVRSchedaARCampoTableAdapter
          iReturn = taDest.Update(dsDestination.docFTVRSchedaARCampo)
        End Using

      Case Else
        'nulla
    End Select

    Return iReturn
  End Function

#End Region

End Class
