Imports Aga.Controls.Tree

Namespace Core.UI.Enums
  ''' <summary>
  ''' Enumerazione per i membri delle colonne di anagrafica CALVIVAN.
  ''' </summary>
  ''' <remarks></remarks>
  Public Enum enCALVIVANColIndex As Byte
    ''' <summary>
    ''' Each value is used as a column index of the CALVIVAN grid, so the order must follow the grid's
    ''' columns.
    ''' </summary>
    CALVIVAN = 0
    Classe = 1
    SottoClasse = 2
    Rifiuto = 3
    ID = 4
  End Enum

  ''' <summary>
  ''' Flags: the values are powers of two so filters combine. Tutti is zero, so it can only be
  ''' tested by equality, never with And.
  ''' </summary>
  <Flags()>
  Public Enum enFilterMode As Byte
    Tutti = 0
    TremcardsRifiuto = 1
    TremcardsMateria = 2
    CalcoliEsenzione = 4
    Classificazioni = 8
    Cestino = 16
    Guasti = 32
  End Enum

  Public Enum enGridFilterMode As Byte
    ''' <summary>
    ''' Filtra il contenuto in funzione. Toglie gli elementi che non 
    ''' corrispondono ai criteri.
    ''' </summary>
    ''' <remarks></remarks>
    enFilter = 0
    ''' <summary>
    ''' Trova in funzione degli elementi che corrispondono ai criteri.
    ''' </summary>
    ''' <remarks></remarks>
    enFind = 1
  End Enum

  ''' <summary>
  ''' Definizione delle colonne della griglia in 'SelDocONU'
  ''' </summary>
  ''' <remarks></remarks>
  Public Enum enONUColIndex As Byte
    ''' <summary>
    ''' Only Divieto is numbered explicitly and the rest count up by one, ending at MOV = 30 (ID = 29).
    ''' Inserting a member shifts every later column index.
    ''' </summary>
    Divieto = 0
    ONU
    ONUDS
    Classe
    CodiceClassificazione
    GI
    Etichetta1
    Etichetta2
    Etichetta3
    Etichetta4
    DisposizioniSpeciali
    QTALimitate
    QTAEsenti
    ImballaggioIstruzioni
    ImballaggioDisposizioniSpeciali
    ImballaggioDisposizioniInComune
    CisterneIstruzioni
    CisterneDisposizioniSpeciali
    CisterneADRCodice
    CisterneADRDisposizioniSpeciali
    VeicoliTrasportoInCisterna
    CT
    QtaMax
    CodiceRestrizioneGalleria
    DisposizioniSpecialiColli
    DisposizioniSpecialiRinfusa
    DisposizioniSpecialiCaricoScarico
    DisposizioniSpecialiEsercizio
    Kemler
    ID
    ' The column after ID in the ONU table of the data database: "1" where the entry's packing group (GI) is left open
    MOV
  End Enum

  ''' <summary>
  ''' P0 to P6 take 0 to 6 implicitly. P10 is pinned at 10, so 7 to 9 are unused and new steps must
  ''' not collide with it.
  ''' </summary>
  Public Enum enStepType As Byte
    ''' <summary>
    ''' Questo valore non deve ricorrere.
    ''' </summary>
    ''' <remarks></remarks>
    P0NonSpecificato
    ''' <summary>
    ''' Primo step, bisogna scegliere il tipo di CALVIVAN.
    ''' </summary>
    ''' <remarks></remarks>
    P1BisognaScegliereCALVIVAN
    ''' <summary>
    ''' Secondo step, bisogna scegliere se liquido o solido.
    ''' </summary>
    ''' <remarks></remarks>
    P2BisognaScegliereStatoFisico
    ''' <summary>
    ''' Terzo step, bisogna scegliere il CP.
    ''' </summary>
    ''' <remarks></remarks>
    P3BisognaScegliereCP
    ''' <summary>
    ''' Quarto step, bisogna scegliere la classe.
    ''' </summary>
    ''' <remarks></remarks>
    P4BisognaScegliereClasse
    ''' <summary>
    ''' Quinto step, bisogna scegliere la descrizione definitiva.
    ''' </summary>
    ''' <remarks></remarks>
    P5BisognaScegliereONU
    ''' <summary>
    ''' Sesto step, se arrivo qua ho finito sono a posto tutte le fasi ometti i classe derivati da ADR.
    ''' </summary>
    ''' <remarks></remarks>
    P6ClassificazioneFinita
    ''' <summary>
    ''' Definizione della scelta secondaria del CP (classe derivata 1 & 2)
    ''' </summary>
    ''' <remarks></remarks>
    P10ScelteCPSecondarie = 10
  End Enum

  Public Enum enTipVerbosity As Byte
    None
    Normal
    Details
    PictureAndDetails
  End Enum
End Namespace
