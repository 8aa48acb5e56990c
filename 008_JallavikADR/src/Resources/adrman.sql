-- The main database of ADR (Resources/adrman.sqlite): the tables of the entity model adrman
-- (JallavikADREntities), their columns, types and keys as the model maps them on SQLite. The tables are empty but
-- for fraVersione's version row (at the end). ADR's start creates the file from this script when it is missing;
-- ManEntityMigrator lays the same file down as the template of a new SQLite main database.
CREATE TABLE IF NOT EXISTS [Azienda] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [NomeImpresa] nvarchar(100),
    [CapoImpresa] nvarchar(255),
    [PIVA] nvarchar(11),
    [MTCT] nvarchar(50),
    [Tel] nvarchar(50),
    [Fax] nvarchar(50),
    [Sito] nvarchar(255),
    [Email] nvarchar(100),
    [GUID_Logo] uniqueidentifier,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [Contenitore] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [CI] nvarchar(50),
    [GUID_TipoContenitore] uniqueidentifier NOT NULL,
    [QtaMax] decimal(18,2),
    [GUID_TipoUM] uniqueidentifier NOT NULL,
    [dtCreazione] datetime,
    [dtInizio] datetime,
    [dtFine] datetime,
    [flagOmologato] bit NOT NULL,
    [DS] nvarchar(1024),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [TipoContenitore] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [ID] tinyint,
    [DS] nvarchar(100),
    [Note] nvarchar,
    [Tipo] nvarchar(3),
    [GUID_TipoUM] uniqueidentifier NOT NULL,
    [Localizzazione] nvarchar(2) NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [TipoUM] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [CI] nvarchar(5) NOT NULL,
    [DS] nvarchar(40),
    [FattoreConversione] decimal(18,2) NOT NULL,
    [GruppoDS] nvarchar(20) NOT NULL,
    [Localizzazione] nvarchar(2) NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [TrasportoRiga] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Trasporto] uniqueidentifier NOT NULL,
    [GUID_Contenitore] uniqueidentifier,
    [GUID_Veicolo] uniqueidentifier,
    [Qta] decimal(18,2),
    [Tipo] nvarchar(3),
    [IDCER] int,
    [IDONU] int,
    [StatoFisico] nvarchar(255),
    [CALVIVAN] nvarchar(6),
    [CERDS] nvarchar,
    [ONU] nvarchar(4),
    [ONUDS] nvarchar,
    [Classe] nvarchar(5),
    [GI] nvarchar(5),
    [Kemler] nvarchar(10),
    [Etichetta1] nvarchar(15),
    [Etichetta2] nvarchar(15),
    [Etichetta3] nvarchar(15),
    [Etichetta4] nvarchar(15),
    [CT] int,
    [Coefficiente] int,
    [QTAMax] decimal(18,2),
    [QTACalc] decimal(18,2),
    [Divieto] tinyint,
    [Ordine] tinyint,
    [IDRevisione] int,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [Doc] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier,
    [GUIDP_Consulente] uniqueidentifier,
    [Stato] nvarchar,
    [dtDoc] datetime,
    [Tipo] nvarchar(3) NOT NULL,
    [CI] nvarchar(15),
    [Revisione] nvarchar(4),
    [DS] nvarchar(1024),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [Consulente] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [Cognome] nvarchar(100),
    [Nome] nvarchar(100),
    [PIVA] nvarchar(11),
    [CFP] nvarchar(50),
    [CFPRilasciato] nvarchar(50),
    [dtInizio] datetime,
    [dtScadenza] datetime,
    [Tel] nvarchar(50),
    [Fax] nvarchar(50),
    [Sito] nvarchar(255),
    [Email] nvarchar(100),
    [Titolo] nvarchar(30),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [ControlloInterno] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [GUIDP_Consulente] uniqueidentifier,
    [Stato] nvarchar,
    [dtInizio] datetime,
    [Processo] nvarchar(255),
    [Esito] nvarchar(255),
    [Misure] nvarchar(255),
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [EventoParticolare] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [GUIDP_Consulente] uniqueidentifier,
    [Stato] nvarchar,
    [dtInizio] datetime,
    [GUID_TipoEventoParticolare] uniqueidentifier NOT NULL,
    [Luogo] nvarchar(50),
    [Dinamica] nvarchar(255),
    [Causa] nvarchar(255),
    [Conseguenze] nvarchar(255),
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [TipoEventoParticolare] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [ID] tinyint,
    [DS] nvarchar(50),
    [Localizzazione] nvarchar(2) NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [MisuraSicurezza] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [GUIDP_Consulente] uniqueidentifier,
    [Stato] nvarchar,
    [dtInizio] datetime,
    [dtFine] datetime,
    [dtControllo] datetime,
    [DS] nvarchar(255),
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relAziendaConsulente] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [dtInizio] datetime,
    [dtFine] datetime,
    [flagInterno] bit NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Azienda], [GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [relConsulenteIndirizzo] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Indirizzo] uniqueidentifier NOT NULL,
    [DS] nvarchar,
    [Ordine] tinyint NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [Indirizzo] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar(3),
    [Indirizzo] nvarchar(512),
    [Cap] nvarchar(10),
    [Citta] nvarchar(100),
    [Provincia] nvarchar(4),
    [Nazione] nvarchar(100),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relAziendaIndirizzo] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Indirizzo] uniqueidentifier NOT NULL,
    [DS] nvarchar,
    [Ordine] tinyint NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [relDipendenteIndirizzo] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Indirizzo] uniqueidentifier NOT NULL,
    [DS] nvarchar,
    [Ordine] tinyint NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [Dipendente] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [Cognome] nvarchar(100),
    [Nome] nvarchar(100),
    [Tel] nvarchar(50),
    [Fax] nvarchar(50),
    [Email] nvarchar(100),
    [CF] nvarchar(30),
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DipendenteFormazione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Dipendente] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [dtInizio] datetime,
    [dtFine] datetime,
    [Aggiornamento] nvarchar(255),
    [Contenuto] nvarchar(255),
    [Durata] smallint,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relAziendaDipendente] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [dtInizio] datetime,
    [dtFine] datetime,
    [FormazioneBase] nvarchar(255),
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Azienda], [GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [relDipendenteTipoMansione] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_TipoMansione] uniqueidentifier NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita], [GUIDP_TipoMansione])
);
CREATE TABLE IF NOT EXISTS [TipoMansione] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [ID] tinyint,
    [DS] nvarchar(100),
    [Localizzazione] nvarchar(2) NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relDocProceduraTipoMansione] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_TipoMansione] uniqueidentifier NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita], [GUIDP_TipoMansione])
);
CREATE TABLE IF NOT EXISTS [DocProcedura] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [Tipo] nvarchar(255),
    [Titolo] nvarchar(255),
    [RiferimentiNormativi] nvarchar(255),
    [DS] nvarchar,
    [Localizzazione] nvarchar(2),
    [Note] nvarchar,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relTrasportoDipendente] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Dipendente] uniqueidentifier NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [Trasporto] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [dtInizio] datetime,
    [dtFine] datetime,
    [Tipo] nvarchar(3),
    [CI] nvarchar(15),
    [DS] nvarchar(1024),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relTrasportoIndirizzo] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_Indirizzo] uniqueidentifier NOT NULL,
    [DS] nvarchar,
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUIDP_Entita], [GUIDP_Indirizzo])
);
CREATE TABLE IF NOT EXISTS [DocEsenzione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [IDCER] int,
    [IDONU] int,
    [StatoFisico] nvarchar(255),
    [UltInformazioni] nvarchar,
    [CALVIVAN] nvarchar(6),
    [CERDS] nvarchar,
    [ONU] nvarchar(4),
    [ONUDS] nvarchar,
    [Classe] nvarchar(5),
    [GI] nvarchar(5),
    [Kemler] nvarchar(10),
    [Etichetta1] nvarchar(15),
    [Etichetta2] nvarchar(15),
    [Etichetta3] nvarchar(15),
    [Etichetta4] nvarchar(15),
    [CT] int,
    [Coefficiente] int,
    [UMCI] nvarchar(5),
    [UMDS] nvarchar(50),
    [QTA] decimal(18,2),
    [QTAMax] decimal(18,2),
    [QTACalc] decimal(18,2),
    [Divieto] tinyint,
    [Ordine] tinyint,
    [Trasportatore] nvarchar(255),
    [Selezionato] bit,
    [IDRevisione] int,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [A_NomeImpresa] nvarchar(100),
    [A_Indirizzo] nvarchar,
    [A_CapoImpresa] nvarchar(255),
    [A_MCMT] nvarchar(50),
    [A_FlagSecurity] bit,
    [B_Nominativo] nvarchar(200),
    [B_Indirizzo] nvarchar,
    [B_FlagInterno] bit,
    [B_CFP] nvarchar(50),
    [B_CFPRilasciato] nvarchar(50),
    [B_dtInizio] datetime,
    [B_dtScadenza] datetime,
    [B_dtInizioMandato] datetime,
    [C_dtInizio] datetime,
    [C_dtFine] datetime,
    [C_dtScadenza] datetime,
    [C_dtConsegnaDirezione] datetime,
    [C_dtRicevuta] datetime,
    [C_ConoscenzaDirezione] nvarchar(50),
    [flagConsegnaImpresa] bit NOT NULL,
    [flagConsegnaAutorita] bit NOT NULL,
    [MezzoConsegna] nvarchar(30),
    [NoteConsegna] nvarchar(1024),
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneControlloInterno] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [ControlloInterno_dtInizio] datetime,
    [ControlloInterno_Processo] nvarchar(255),
    [ControlloInterno_Esito] nvarchar(255),
    [ControlloInterno_Misure] nvarchar(255),
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneDipendente] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [TipoMansione_DS] nvarchar,
    [Dipendente_Nominativo] nvarchar(200),
    [Colonna] tinyint NOT NULL,
    [DS] nvarchar(1024),
    [Dipendente_CF] nvarchar(30),
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneDipendenteFormazione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [Dipendente_Nominativo] nvarchar(200),
    [TipoMansione_DS] nvarchar,
    [Dipendente_FormazioneBase] nvarchar(255),
    [DipendenteFormazione_Aggiornamento] nvarchar(255),
    [DipendenteFormazione_Contenuto] nvarchar(255),
    [DipendenteFormazione_dtInizio] datetime,
    [DipendenteFormazione_Durata] smallint,
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneDisposizione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [CI] nvarchar(10),
    [Tipo] nvarchar,
    [DS] nvarchar,
    [flagApplicabile] bit NOT NULL,
    [flagNonApplicabile] bit NOT NULL,
    [flagVerificato] bit NOT NULL,
    [flagNonVerificato] bit NOT NULL,
    [flagModifiche] bit NOT NULL,
    [dtFine] datetime,
    [dtScadenza] datetime,
    [Note] nvarchar,
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneEventoParticolare] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [TipoEventoParticolare_DS] nvarchar(50),
    [EventoParticolare_dtInizio] datetime,
    [EventoParticolare_Luogo] nvarchar(50),
    [EventoParticolare_Dinamica] nvarchar(255),
    [EventoParticolare_Causa] nvarchar(255),
    [EventoParticolare_Conseguenze] nvarchar(255),
    [RelazioneIncidente] nvarchar(50),
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneMisuraSicurezza] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [MisuraSicurezza_DS] nvarchar(255),
    [MisuraSicurezza_dtInizio] datetime,
    [MisuraSicurezza_dtFine] datetime,
    [MisuraSicurezza_dtControllo] datetime,
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneOnuPerClasse] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [ONUDS] nvarchar,
    [Classe_CI] nvarchar(5),
    [Trasporto_Tipo] nvarchar(3),
    [TrasportoRiga_Tipo] nvarchar(3),
    [Qta] decimal(18,2),
    [TipoUM_CI] nvarchar(5),
    [DS] nvarchar(1024),
    [Ordine] tinyint NOT NULL,
    [CERDS] nvarchar,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneOnuPerTipoContenitore] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [TipoContenitore_DS] nvarchar(100),
    [Qta] decimal(18,2),
    [TipoUM_CI] nvarchar(5),
    [Contenitore_flagOmologato] bit NOT NULL,
    [AnnoCreazione] int,
    [Contenitore_DS] nvarchar(1024),
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneRaccomandazione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [DS] nvarchar(255),
    [Tipo] nvarchar(3),
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneVeicolo] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [Veicolo_CI] nvarchar(50),
    [TipoVeicolo_DS] nvarchar(150),
    [AnnoCreazione] int,
    [Veicolo_Marca] nvarchar(150),
    [Veicolo_DS] nvarchar(1024),
    [Veicolo_Targa] nvarchar(10),
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneIncidente] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [IndirizzoTrasportatore] nvarchar,
    [NominativoTrasportatore] nvarchar(200),
    [Tel] nvarchar(50),
    [Email] nvarchar(100),
    [flagStrada] bit NOT NULL,
    [Targa] nvarchar(50),
    [dtEvento] datetime,
    [flagLuogoAreaAbitata] bit NOT NULL,
    [flagLuogoCaricoScarico] bit NOT NULL,
    [flagLuogoStrada] bit NOT NULL,
    [Luogo] nvarchar(255),
    [flagTopografiaPendenza] bit NOT NULL,
    [flagTopografiaGalleria] bit NOT NULL,
    [flagTopografiaPonte] bit NOT NULL,
    [flagTopografiaIncrocio] bit NOT NULL,
    [flagMeteoPioggia] bit NOT NULL,
    [flagMeteoNeve] bit NOT NULL,
    [flagMeteoGhiaccio] bit NOT NULL,
    [flagMeteoNebbia] bit NOT NULL,
    [flagMeteoTemporale] bit NOT NULL,
    [flagMeteoTempesta] bit NOT NULL,
    [MeteoTemperatura] smallint,
    [flagEventoUscitaStrada] bit NOT NULL,
    [flagEventoCollisione] bit NOT NULL,
    [flagEventoCapovolgimento] bit NOT NULL,
    [flagEventoIncendio] bit NOT NULL,
    [flagEventoEsplosione] bit NOT NULL,
    [flagEventoPerdita] bit NOT NULL,
    [flagEventoDifettoTecnico] bit NOT NULL,
    [Evento] nvarchar,
    [flagCausaDifettoTecnico] bit NOT NULL,
    [flagCausaStivaggio] bit NOT NULL,
    [flagCausaEsercizio] bit NOT NULL,
    [Causa] nvarchar,
    [ConseguenzeMorti] smallint,
    [ConseguenzeFeriti] smallint,
    [flagConseguenzePerdita] bit,
    [flagConseguenzePerditaImminente] bit NOT NULL,
    [flagConseguenzeDanniMateriali] bit,
    [flagConseguenzeAutorita] bit,
    [flagConseguenzeEvacuazione] bit NOT NULL,
    [flagConseguenzeChiusura] bit NOT NULL,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRelazioneIncidenteRiga] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [IDONU] int,
    [ONU] nvarchar(4),
    [Classe] nvarchar(5),
    [GI] nvarchar(5),
    [NomeTecnico] nvarchar(255),
    [Qta] decimal(18,2),
    [TipoContenitore_ID] tinyint,
    [Materiale] nvarchar(50),
    [TipoContenitoreDifetto_ID] tinyint,
    [Ordine] tinyint NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRevisione] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [dtRevisione] datetime,
    [CI] nvarchar,
    [DS] nvarchar,
    [Firma] nvarchar,
    [Ordine] tinyint,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocRicerca] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [IDCER] int,
    [IDONU] int,
    [StatoFisico] nvarchar(255),
    [CaraPericolo] nvarchar(5),
    [CaraPericoloSec] nvarchar(60),
    [UltInformazioni] nvarchar,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [DocScheda] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [IDCER] int,
    [IDONU] int,
    [IDCaraPericolo] int,
    [StatoFisico] nvarchar(255),
    [CaraPericolo] nvarchar(5),
    [CaraPericoloSec] nvarchar(60),
    [UltIstruzioni] nvarchar,
    [InfoEmergenza] nvarchar,
    [CALVIVAN] nvarchar(6),
    [CERDS] nvarchar,
    [ONU] nvarchar(4),
    [ONUDS] nvarchar,
    [Classe] nvarchar(5),
    [GI] nvarchar(5),
    [Kemler] nvarchar(10),
    [CodiceClassificazione] nvarchar(7),
    [DisposizioniSpeciali] nvarchar(50),
    [QTALimitate] nvarchar(30),
    [QTAEsenti] nvarchar(50),
    [CodiceRestrizioneGalleria] nvarchar(10),
    [Colore] nvarchar(255),
    [Odore] nvarchar(255),
    [NomeTecnico] nvarchar(255),
    [ModTrasporto] tinyint,
    [Etichetta1] nvarchar(15),
    [Etichetta2] nvarchar(15),
    [Etichetta3] nvarchar(15),
    [Etichetta4] nvarchar(15),
    [Trasportatore] nvarchar(255),
    [DDT] nvarchar,
    [Lingua] nvarchar(50),
    [IDRevisione] int,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [Veicolo] (
    [GUID] uniqueidentifier NOT NULL,
    [GUIDP_Azienda] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [CI] nvarchar(50),
    [GUID_TipoVeicolo] uniqueidentifier NOT NULL,
    [dtCreazione] datetime,
    [dtInizio] datetime,
    [dtFine] datetime,
    [Marca] nvarchar(150),
    [DS] nvarchar(1024),
    [Targa] nvarchar(10),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [TipoVeicolo] (
    [GUID] uniqueidentifier NOT NULL,
    [ID] tinyint,
    [DS] nvarchar(150),
    [Localizzazione] nvarchar(2) NOT NULL,
    [Stato] nvarchar,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [fraBLOB] (
    [GUID] uniqueidentifier NOT NULL,
    [Tipo] nvarchar(3),
    [CI] nvarchar(255),
    [DS] nvarchar,
    [SYS] bit,
    [Note] nvarchar,
    [Anteprima] blob,
    [Oggetto] blob,
    [Localizzazione] nvarchar(2),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relItemFraBLOB] (
    [GUIDP_Item] uniqueidentifier NOT NULL,
    [GUIDP_fraBLOB] uniqueidentifier NOT NULL,
    [Ordine] int NOT NULL,
    [DS] nvarchar,
    PRIMARY KEY ([GUIDP_Item], [GUIDP_fraBLOB], [Ordine])
);
-- The event log numbers its rows itself, as the program's insert (clEvent) leaves ID out: an INTEGER key is SQLite's
-- own row number.
CREATE TABLE IF NOT EXISTS [fraEventLog] (
    [ID] INTEGER NOT NULL,
    [dtStamp] datetime,
    [IDRif] int NOT NULL,
    [DS] nvarchar,
    [Debug] nvarchar,
    [ButtonPressed] smallint,
    [Severity] smallint,
    [AppCI] nvarchar(100),
    [ComputerCI] nvarchar(255),
    [UserCI] nvarchar(255),
    PRIMARY KEY ([ID])
);
CREATE TABLE IF NOT EXISTS [fraImportExportLog] (
    [GUID] uniqueidentifier NOT NULL,
    [DS] nvarchar,
    [dtStamp] datetime,
    [ExchangeFile] nvarchar,
    [AppCI] nvarchar(100),
    [ComputerCI] nvarchar(255),
    [UserCI] nvarchar(255),
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [fraVersione] (
    [ID] int NOT NULL,
    [Primario] smallint NOT NULL,
    [Secondario] smallint NOT NULL,
    [Revisione] smallint NOT NULL,
    [Prodotto] nvarchar(9) NOT NULL,
    [CI] nvarchar(60),
    [DS] nvarchar,
    [dtCreazione] datetime,
    PRIMARY KEY ([ID])
);
CREATE TABLE IF NOT EXISTS [sysdiagrams] (
    [diagram_id] int NOT NULL,
    [name] nvarchar(128) NOT NULL,
    [principal_id] int NOT NULL,
    [version] int,
    [definition] blob,
    PRIMARY KEY ([diagram_id])
);
CREATE TABLE IF NOT EXISTS [TipoContenitoreDifetto] (
    [GUID] uniqueidentifier NOT NULL,
    [Stato] nvarchar,
    [ID] tinyint,
    [DS] nvarchar(50),
    [Localizzazione] nvarchar(2) NOT NULL,
    PRIMARY KEY ([GUID])
);
CREATE TABLE IF NOT EXISTS [relDocEventoParticolare] (
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    [GUIDP_EventoParticolare] uniqueidentifier NOT NULL,
    PRIMARY KEY ([GUIDP_Doc], [GUIDP_EventoParticolare])
);
CREATE TABLE IF NOT EXISTS [relTrasportoRigaDoc] (
    [GUIDP_TrasportoRiga] uniqueidentifier NOT NULL,
    [GUIDP_Doc] uniqueidentifier NOT NULL,
    PRIMARY KEY ([GUIDP_TrasportoRiga], [GUIDP_Doc])
);
CREATE TABLE IF NOT EXISTS [relTrasportoRigaDocEsenzione] (
    [GUIDP_TrasportoRiga] uniqueidentifier NOT NULL,
    [GUIDP_DocEsenzione] uniqueidentifier NOT NULL,
    PRIMARY KEY ([GUIDP_TrasportoRiga], [GUIDP_DocEsenzione])
);
-- The look-up rows that ADR's model seeds (004 Migrations/Configuration.vb, Seed): job types, packagings and their
-- units, vehicle types, packaging defects and special events, which the property windows list
INSERT INTO [TipoMansione] ([GUID], [Stato], [ID], [DS], [Localizzazione]) VALUES
('24c60e6f-4c01-4eb9-bfdf-67f00705c4df', 'ABI', 5, 'Stocking', 'EN'),
('425b7200-4179-4944-a114-509aa37173cc', 'ABI', 1, 'Sender', 'EN'),
('4666e7e3-c274-4f25-addf-02898110edc4', 'ABI', 3, 'Receiver', 'EN'),
('4974d829-f57f-4365-9d91-c4e0b98fd586', 'ABI', 6, 'Riempitore', 'IT'),
('56df7e27-8cd7-4166-b8f8-6e8021bdf7d9', 'ABI', 7, 'Gestore di un contenitore-cisterna o di una cisterna mobile', 'IT'),
('5e175c6b-0dd2-4c2c-b3e5-355ecd3b1a9c', 'ABI', 4, 'Loader', 'EN'),
('6144a617-238d-4626-b877-6b937b978736', 'ABI', 3, 'Destinatario', 'IT'),
('6fcd2709-f158-4a66-aa92-1ccc36a2fe72', 'ABI', 8, 'Scaricatore', 'IT'),
('70cb538a-cc63-423a-b401-55b6947baeee', 'ABI', 8, 'Unloader', 'EN'),
('76d4e55c-f9e7-4fbf-926e-e5ab927e1e01', 'ABI', 6, 'Filler', 'EN'),
('7b7b084b-3a25-448a-8cf5-0ebf36ce0624', 'ABI', 7, 'Gestore di un contenitore-cisterna o di una cisterna mobile', 'IT'),
('8dcae9c8-587f-4813-8d96-d612aa76fc2c', 'ABI', 2, 'Trasportatore', 'IT'),
('958dfc27-1a21-4269-949b-cadaada831b4', 'ABI', 4, 'Caricatore', 'IT'),
('a0f1cc02-07ad-4622-974a-f6635388c108', 'ABI', 1, 'Speditore', 'IT'),
('a320d6c0-0a77-4f82-b63c-75646f549cb0', 'ABI', 5, 'Imballatore', 'IT'),
('bc0f6a09-58a9-4eae-82e4-f670c04e35f2', 'ABI', 2, 'Carrier', 'EN');
INSERT INTO [TipoContenitore] ([GUID], [Stato], [ID], [DS], [Note], [GUID_TipoUM], [Localizzazione], [Tipo]) VALUES
('0808934e-6caf-4514-bece-d419b98464f9', 'ABI', 23, 'Fusto', 'Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i "barili di legno" e le "taniche".', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('16942246-e5d5-4ebe-a2fe-0883bdb62e49', 'ABI', 14, 'Container cisterna', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('1fbeca78-1991-4eaf-90c0-e18f7cf93ca1', 'ABI', 3, 'Grande imballaggio', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('23eeef08-f901-4a57-965d-a7cee4782794', 'ABI', 12, 'Cisterna smontabile', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('2f6b6470-9924-4f2b-848d-6c70eebdfa2a', 'ABI', 2, 'IBC', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('3687c7b9-4838-41ab-b42e-6eadd0e104dd', 'ABI', 27, 'Cartuccia di gas in plastica o vetro', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('39f2749d-fff7-4474-a570-5ca398792674', 'ABI', 4, 'Fusto in acciaio con coperchio amovibile', 'Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i "barili di legno" e le "taniche".', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('3bfd61fb-9dac-45ad-afcd-aa57bcd188fc', 'ABI', 16, 'IBC', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('3c33d70f-0a38-47b9-a60b-320b2bae3485', 'ABI', 6, 'Veicolo', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('3d38bb70-1d21-428c-9e3a-502b6a33187e', 'ABI', 9, 'Cassa in legno compensato', 'Cassa: imballaggio a pareti intere, rettangolari o poligonali, di metallo, di legno naturale, di legno compensato, di legno ricostituito, di cartone, di plastica o di altro materiale appropriato. Possono essere praticate piccole aperture per la manipolazione o l''apertura, o per rispondere ai criteri di classificazione, a condizione di non compromettere l''integrità dell''imballaggio durante il trasporto.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('3f05c416-d2ab-4aa8-bba0-44c3819c3f37', 'ABI', 15, 'CGEM', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('3f7d8cf4-0f61-4541-829b-5ab5c9d4f0bd', 'ABI', 8, 'Tanica in plastica con coperchio amovibile', 'Tanica: un imballaggio di metallo o di materia plastica, di sezione rettangolare o poligonale, munito di una o più aperture.', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('40f2266a-004c-4694-8f00-ab3660933fd8', 'ABI', 5, 'Fusto in plastica con coperchio non amovibile', 'Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i "barili di legno" e le "taniche".', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('429cef5b-e969-401e-8a89-63c4e2ae8316', 'ABI', 26, 'Cartuccia di gas in metallo', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('4d82adf4-5ebe-4b62-874f-91397922eb08', 'ABI', 15, 'Imballaggio di soccorso in plastica', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('60f8b138-8d14-4c7d-b25d-676d27d52338', 'ABI', 4, 'Piccolo container', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('63258c97-9852-4c04-9dd7-592e628d1225', 'ABI', 7, 'Carro-cisterna', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('6f7abc9a-c95b-4c6a-8f74-1581244ad70c', 'ABI', 17, 'IBC composito con recipiente interno in plastica per liquidi', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('7145b0d9-a650-43f1-842f-08f528d99a22', 'ABI', 9, 'Carro-batteria', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('72cfd556-92a7-49ed-86a7-7fe5ff83787f', 'ABI', 29, 'Aerosol in plastica o vetro', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('7b3d1abc-544e-4d27-84e9-35e75784b03c', 'ABI', 21, 'Bombola', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('7b6de14b-b1bc-48f6-8e20-894db8f03b68', 'ABI', 28, 'Aerosol in metallo', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('7c710084-7ef1-4e3f-8bd3-4f37616122f1', 'ABI', 12, 'Cassa in plastica rigida', 'Cassa: imballaggio a pareti intere, rettangolari o poligonali, di metallo, di legno naturale, di legno compensato, di legno ricostituito, di cartone, di plastica o di altro materiale appropriato. Possono essere praticate piccole aperture per la manipolazione o l''apertura, o per rispondere ai criteri di classificazione, a condizione di non compromettere l''integrità dell''imballaggio durante il trasporto.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('7cb21a91-17eb-475f-bf64-020669eb47c0', 'ABI', 18, 'IBC flessibile in tessuto di plastica con rivestimento interno', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('7e62e422-2b26-4060-98dc-5a2dd81a501d', 'ABI', 1, 'Imballaggi semplici', 'Imballaggio: uno o più recipienti e ogni altro elemento o materiale necessario per permettere ai recipienti di svolgere la loro funzione di contenimento e ogni altra funzione di sicurezza.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('856c3798-8317-42c9-8207-6cae3fd4e66f', 'ABI', 20, 'Recipienti a pressione', 'Recipiente a pressione: termine generico relativo a una bombola, un tubo, un fusto a pressione, un recipiente criogenico chiuso, un dispositivo di stoccaggio con idruro metallico, un pacco di bombole o un recipiente a pressione di soccorso.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('94d9e1e5-021f-439f-9cef-8d00f7f42bd6', 'ABI', 22, 'Tubo', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('9627ce1b-ffec-42e7-b904-3f5e5e20efb7', 'ABI', 13, 'Grande container', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('97186ade-c2ad-4594-b3b1-a179ba29cfec', 'ABI', 25, 'Recipiente criogenico', 'Recipiente criogenico: un recipiente a pressione trasportabile isolato termicamente per il trasporto di gas liquefatti refrigerati di capacità in acqua non superiore a 1000 litri.', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('97b223c5-e015-4fda-b8d1-e20eae459401', 'ABI', 13, 'Fusto in cartone', 'Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i "barili di legno" e le "taniche".', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('9b5ce80d-bcfb-4c76-8f90-8890c875abe3', 'ABI', 6, 'Fusto in plastica con coperchio amovibile', 'Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i "barili di legno" e le "taniche".', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('9b942982-01d0-490c-b793-3112f2a770a7', 'ABI', 24, 'Pacco di bombole', 'Pacco di bombole: insieme di bombole, collegate tra loro con un tubo collettore e trasportate come un insieme indissociabile. Il contenuto totale in acqua non può superare 3000 l; per i pacchi destinati al trasporto di gas tossici della classe 2 (gruppi inizianti con la lettera T in conformità alla 2.2.2.1.3), questa capacità è ridotta a 1000 l.', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('9f32d741-c61a-4188-ba57-8f42e3488543', 'ABI', 11, 'Carro con cisterna amovibile', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('aee1fe4a-dbfc-49b6-8ea2-b54ee3a27c4e', 'ABI', 14, 'Imballaggio metallico leggero di acciaio con coperchio non amovibile', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('b2d05e07-1db0-488a-b48c-847d9e01af1b', 'ABI', 8, 'Veicolo-cisterna', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('b93a850c-f56d-419f-9670-916838ca0008', 'ABI', 5, 'Carro', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('c4fb38e7-7bf4-46e4-9182-85a1bc292d99', 'ABI', 7, 'Tanica in plastica con coperchio non amovibile', 'Tanica: un imballaggio di metallo o di materia plastica, di sezione rettangolare o poligonale, munito di una o più aperture.', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('c67a9989-4d5f-4a48-8a9a-9fd83cdde6a0', 'ABI', 2, 'Imballaggi combinati', 'Imballaggio combinato: combinazione di imballaggi destinata al trasporto, costituita da uno o più imballaggi interni sistemati in un imballaggio esterno come prescritto a 4.1.1.5. NOTA: Il termine "imballaggio interno" relativo a un imballaggio combinato non deve essere confuso con il termine "recipiente interno" relativo a un imballaggio composito.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('cefbd368-39dc-49f1-85ed-b9cf4dcf29c3', 'ABI', 10, 'Cassa/scatola in cartone', 'Cassa: imballaggio a pareti intere, rettangolari o poligonali, di metallo, di legno naturale, di legno compensato, di legno ricostituito, di cartone, di plastica o di altro materiale appropriato. Possono essere praticate piccole aperture per la manipolazione o l''apertura, o per rispondere ai criteri di classificazione, a condizione di non compromettere l''integrità dell''imballaggio durante il trasporto.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('db8327ed-d667-4efc-b7c6-a545743db9ad', 'ABI', 11, 'Sacco in tessuto di plastica resistente all''acqua', 'Sacco: imballaggio morbido di carta, di pellicola di materia plastica, di materia tessile, di tessuto o d''altro materiale appropriato.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('dd32f118-f7bb-479c-a385-3cbcc05006d5', 'ABI', 10, 'Veicolo-batteria', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('debf9c1d-8f2d-4a65-a90c-ffa8c1c29b24', 'ABI', 19, 'Grande imballaggio', 'Grande imballaggio: un imballaggio consistente in un imballaggio esterno contenente degli oggetti o degli imballaggi interni e che: a) concepito per una movimentazione meccanica; b) ha una massa netta superiore a 400 kg o un capacità superiore a 450 litri, ma il cui volume non supera 3 metri cubi.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('fc85738e-deed-4bae-a0c5-b6f30fab065e', 'ABI', 3, 'Fusto in acciaio con coperchio non amovibile', 'Fusto: imballaggio cilindrico a fondo piatto o convesso, di metallo, cartone, materia plastica, legno compensato o altro materiale appropriato. Questa definizione comprende gli imballaggi aventi altre forme, per esempio gli imballaggi a sezione circolare con la parte superiore conica o gli imballaggi a forma di secchio. Non rientrano in questa definizione i "barili di legno" e le "taniche".', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', NULL),
('ffb9b86e-5c88-4fc9-b381-b9f80e3e66a3', 'ABI', 1, 'Imballaggio', NULL, '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('97186ade-c2ad-4594-b3b1-a179ba29cfed', 'ABI', 30, 'Recipiente criogenico aperto', 'Recipiente criogenico aperto: un recipiente trasportabile, isolato termicamente, per il trasporto di gas liquefatti refrigerati, mantenuto alla pressione atmosferica tramite ventilazione continua del gas liquefatto refrigerato.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('97186ade-c2ad-4594-b3b1-a179ba29cfee', 'ABI', 31, 'Recipiente criogenico chiuso', 'Recipiente criogenico chiuso: un recipiente a pressione isolato termicamente per il trasporto di gas liquefatti refrigerati di capacità in acqua non superiore a 1000 litri.', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', NULL),
('3f05c416-d2ab-4aa8-bba0-44c3819c3f38', 'ABI', 16, 'Cisterna mobile', NULL, 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX'),
('ffb9b86e-5c88-4fc9-b381-b9f80e3e66a4', 'ABI', 17, 'MEMU', '(ADR 2023)', '1465d2da-18f0-41f0-84c6-8e36042f30d7', 'IT', 'RIX'),
('3f05c416-d2ab-4aa8-bba0-44c3819c3f39', 'ABI', 18, 'Contenitore-cisterna extra-large', '(ADR 2023)', 'cb97731d-b224-4c76-b711-b711349ad229', 'IT', 'RIX');
INSERT INTO [TipoEventoParticolare] ([GUID], [Stato], [ID], [DS], [Localizzazione]) VALUES
('159c127a-3ce2-404f-a336-3bfd279b127a', 'ABI', 3, 'Ticket', 'EN'),
('24ab0d86-8058-4a64-a6ff-1ed07dbe1194', 'ABI', 2, 'Incidente', 'IT'),
('535ea6ca-6f3b-4d3d-b28c-d1673f3aeea1', 'ABI', 1, 'Emergenza', 'IT'),
('6a29ea62-d804-4b43-9d1c-29c55d95b53f', 'ABI', 1, 'Emergency', 'EN'),
('73c259ce-38bb-41b0-ad6e-97846a498681', 'ABI', 3, 'Sanzione', 'IT'),
('f97436f9-0762-469e-a487-ca927a9fb552', 'ABI', 2, 'Accident', 'EN');
INSERT INTO [TipoContenitoreDifetto] ([GUID], [Stato], [ID], [DS], [Localizzazione]) VALUES
('159c127a-3ce2-404f-a336-3bfd279b127a', 'ABI', 1, 'Loss', 'EN'),
('24ab0d86-8058-4a64-a6ff-1ed07dbe1194', 'ABI', 2, 'Incendio', 'IT'),
('535ea6ca-6f3b-4d3d-b28c-d1673f3aeea1', 'ABI', 3, 'Esplosione', 'IT'),
('6a29ea62-d804-4b43-9d1c-29c55d95b53f', 'ABI', 3, 'Explosion', 'EN'),
('73c259ce-38bb-41b0-ad6e-97846a498681', 'ABI', 1, 'Perdita', 'IT'),
('7c951db4-c471-445f-b342-5d4d9a4ee314', 'ABI', 4, 'Difetto strutturale', 'IT'),
('c92cdf1f-72d7-4ebd-8220-5b8fefe3bf6c', 'ABI', 4, 'Structural defect', 'EN'),
('f97436f9-0762-469e-a487-ca927a9fb552', 'ABI', 2, 'Fire', 'EN');
INSERT INTO [TipoUM] ([GUID], [Stato], [CI], [DS], [FattoreConversione], [GruppoDS], [Localizzazione]) VALUES
('125ab3dd-f778-47a0-b934-9e473e2cec78', 'ABI', 'bar', 'bar', 0.001, 'Pressione', 'IT'),
('1465d2da-18f0-41f0-84c6-8e36042f30d7', 'ABI', 'kg', 'chilogrammo', 0.001, 'Massa', 'IT'),
('39b52055-f057-4a3d-b94b-d2f289f91a96', 'BLO', 'dal', 'decalitre', 0.01, 'Capacity', 'EN'),
('4c354f3c-dced-4aa6-b70c-9ac70f3587bf', 'ABI', 'l', 'litre', 0.001, 'Capacity', 'EN'),
('531576cb-7b9a-4fe4-ac7e-953151a9c72d', 'ABI', 'kg', 'kilogram', 0.001, 'Mass', 'EN'),
('5a30505a-5cd7-49f9-8b82-17cff3cddf25', 'BLO', 'mag', 'miriagrammo', 0.01, 'Massa', 'IT'),
('628794a1-42ac-4262-a405-eff11c970bd6', 'BLO', 't', 'tonne', 1, 'Mass', 'EN'),
('66c9a1b5-1b01-4575-a2cb-b299f578072f', 'BLO', 'kl', 'kilolitre', 1, 'Capacity', 'EN'),
('66d25daf-0e17-401e-ac7b-80d554768145', 'BLO', 'hl', 'hectolitre', 0.1, 'Capacity', 'EN'),
('674e0569-05b6-43bb-9214-45e827373b53', 'ABI', 'kg/l', 'kilograms per litre', 0.001, 'Density', 'EN'),
('6756ffa8-5dd0-4d25-9b51-2f214564f730', 'BLO', 't', 'tonnellata', 1, 'Massa', 'IT'),
('709690d5-a1a5-4d5b-9e88-b742514adbab', 'BLO', 'hl', 'ettolitro', 0.1, 'Capacità', 'IT'),
('7fbd8c77-ca69-46ad-bbe6-eb80188d5baf', 'BLO', 'q', 'quintale', 0.1, 'Massa', 'IT'),
('912ffa9c-a52d-420c-97fe-acc157ab01ce', 'BLO', 'mag', 'myriagram', 0.01, 'Mass', 'EN'),
('96d352a3-193d-4640-8c7b-1710d4bdb29c', 'BLO', 'q', 'quintal', 0.1, 'Mass', 'EN'),
('a3a29032-0e4d-4b89-943c-37b80e9d4adc', 'ABI', 'bar', 'bar', 0.001, 'Pressure', 'EN'),
('ab4c5044-2e50-4855-9ae3-02ef8e376a47', 'BLO', 'dal', 'decalitro', 0.01, 'Capacità', 'IT'),
('b255fb65-5f29-4a7a-8b62-b4a69773f632', 'BLO', 'kl', 'chilolitro', 1, 'Capacità', 'IT'),
('cb97731d-b224-4c76-b711-b711349ad229', 'ABI', 'l', 'litro', 0.001, 'Capacità', 'IT'),
('f8756bf1-3ad9-4be8-bd68-1515c86f4d67', 'ABI', 'kg/l', 'chilogrammi per litro', 0.001, 'Densità', 'IT');
INSERT INTO [TipoVeicolo] ([GUID], [Stato], [ID], [DS], [Localizzazione]) VALUES
('04832479-d9fd-4436-99d7-7a6b53469c87', 'ABI', 23, 'Semi-rimorchio', 'IT'),
('048d6df6-fc51-4bfc-af31-8a44df0be606', 'ABI', 3, 'Cisterna smontabile', 'IT'),
('16942246-e5d5-4ebe-a2fe-0883bdb62e49', 'ABI', 5, 'Container cisterna', 'IT'),
('192e550b-c7d1-4de0-85d4-03362f5fc807', 'ABI', 17, 'Veicolo EX/III', 'IT'),
('21df94a8-0110-4052-82cf-aa0dbada6a0e', 'ABI', 12, 'Veicolo scoperto', 'IT'),
('2fcd5f58-3e73-4e29-96e3-680a9aa92d86', 'ABI', 19, 'Veicolo AT', 'IT'),
('3ac1b1c4-45dd-4c45-b47c-6d5c19b7588c', 'ABI', 20, 'Autocarro', 'IT'),
('3b6b0f20-f9c5-4658-8f44-c6923d0cd771', 'ABI', 22, 'Rimorchio', 'IT'),
('3cbcbc7f-e397-4643-9ae3-76a70d94d13c', 'ABI', 21, 'Motrice', 'IT'),
('3f05c416-d2ab-4aa8-bba0-44c3819c3f37', 'ABI', 7, 'CGEM', 'IT'),
('4112762f-794a-497c-bcf0-deea799ec888', 'ABI', 15, 'Container telonati', 'IT'),
('6ac652bc-4728-4111-b3e4-70eae7dd9115', 'ABI', 18, 'Veicolo FL', 'IT'),
('7529465b-43e5-4265-b332-fd37356fa33b', 'ABI', 11, 'Veicolo telonato', 'IT'),
('84a4f967-cdbc-43b4-b578-11ae451f7028', 'ABI', 14, 'Container chiusi', 'IT'),
('86427e38-cbfb-49f6-8864-fcfe118b20ba', 'ABI', 2, 'Cisterna fissa', 'IT'),
('9b5ce80d-bcfb-4c76-8f90-8890c875abe3', 'ABI', 1, 'Veicoli cisterna', 'IT'),
('aa1c4eff-a09a-4474-b3d6-abba1b646d59', 'ABI', 13, 'Veicolo chiuso', 'IT'),
('c67a9989-4d5f-4a48-8a9a-9fd83cdde6a0', 'ABI', 8, 'Container BK1', 'IT'),
('cf93ee33-e091-4c59-8dfd-dc02d7ffa126', 'ABI', 16, 'Veicolo EX/II', 'IT'),
('dd32f118-f7bb-479c-a385-3cbcc05006d5', 'ABI', 6, 'Veicolo batteria', 'IT'),
('e49b5144-5388-48a6-8a1f-d96c75070c6a', 'ABI', 10, 'Container BK3', 'IT'),
('fc85738e-deed-4bae-a0c5-b6f30fab065e', 'ABI', 4, 'Cisterna mobile', 'IT'),
('ffb9b86e-5c88-4fc9-b381-b9f80e3e66a3', 'ABI', 9, 'Container BK2', 'IT'),
('16942246-e5d5-4ebe-a2fe-0883bdb62e4a', 'ABI', 24, 'Container cisterna extra-large', 'IT');
-- The version of the database (the first one, 2019.10, that the model's migrations record), for the product whose
-- code the connection test reads: clConnectionManager counts the fraVersione rows whose Prodotto begins with the
-- first three letters of ADRApp.ProductInternalCode (MANFUL), and takes a main database without them for none.
INSERT INTO [fraVersione] ([ID], [Primario], [Secondario], [Revisione], [Prodotto], [CI], [DS], [dtCreazione])
VALUES (1, 2019, 10, 0, 'MANFUL', 'Versione 2019.10', 'Prima versione', '2019-10-10 00:00:00');
