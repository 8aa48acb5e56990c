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
-- The model's migrations that this schema already holds, as Entity Framework records them (the last one with the
-- model, compressed, that EF compares with the program's before it opens a database that has this table): ADR's
-- update check counts these rows for its context (5 on SQLite) and takes a database without them, such as a backup
-- made from this one, for an older one that must be updated before it is opened or restored.
CREATE TABLE "__MigrationHistory" ("MigrationId" TEXT NOT NULL, "ContextKey" TEXT NOT NULL, "Model" BLOB NOT NULL, "ProductVersion" TEXT NOT NULL, PRIMARY KEY("MigrationId","ContextKey"));
INSERT INTO "__MigrationHistory" ("MigrationId", "ContextKey", "Model", "ProductVersion") VALUES
('201911291028500_InitialCreate', 'Jallavik.ADR.Entities.Migrations.Configuration', X'', '6.4.4'),
('201912061523391_Add_Consulente_Titolo_DocProcedura_Note_Columns', 'Jallavik.ADR.Entities.Migrations.Configuration', X'', '6.4.4'),
('202003121651394_Add_DocRelazioneOnuPerClasse_CERDS', 'Jallavik.ADR.Entities.Migrations.Configuration', X'', '6.4.4'),
('202207060816025_3216_Seed', 'Jallavik.ADR.Entities.Migrations.Configuration', X'', '6.4.4'),
('202212300958307_3238_Seed', 'Jallavik.ADR.Entities.Migrations.Configuration', X'1f8b0800000000000003ed7ddb72dc38b2e0fbf90a851e37e658b6bb67b6a7d73e27a492d4a11d97add6c5b1e74941b3a0326358641d92a5b5bdb15fb60ffb49fb0b0b561549104824aebc952b26a2c72a2612c8442291482432ffdffff9bfeffefddb2a3e7921591ea5c9fbd337af5e9f9e90244c1751b27c7fba299efff5b7d37fffb77f7977b5587d3bf95c81fd5282d18649fefef46b51ac7f3f3bcbc3af6415e4af565198a579fa5cbc0ad3d559b048cfdebe7efdf7b3376fce084571fa6fff7272f2ee6e9314d18a94ffa67fcdd22424eb6213c4f37441e27cf733fd70bf4579f23158917c1d84e4fde97f0fe2387889fef9eafcf2eed515455244247f350fa2e4f4e43c8e023a9c7b123f9f9e04499216414107fbfb634eee8b2c4d96f76bfa43103f7c5f130af71cc439d913f17b03ae4bcfebb7253d674dc30a55b8c98b746588f0cd2f7b069df1cdadd87c5ab1903271cba5ef25d15b46be3f3dff119164119c9ef05dfd3e8bb3120e63f3ab7debbf9c543014a482f84b2d20548ccafffde564b6898b4d46de2764536441fc9793dbcd97380aff41be3fa4ff24c9fb6413c7cc68e978e927f66ffacb6d96ae49567cbf23cf7b12fe78bcb93c3d396bb53be31ad6cd5a6d76f4fdb18916a7271f69dfc19798d4b27086b5bfa74c4a2b0454a0e8fa383d9907df3e9064597c7d7f4aff797a721d7d238bea973dd6c724a2cb89362ab28daa938fe98adcacd619c903a4ab37af5fbb77350bd6a9baabb77ffdab7b57b7379fcf3172deb877317f983d205dfcd503c31e48dc710fd7a50875dac37d84cab097d9be5a0511c6292fd25baee6a70fe9326d2fe9769b8f543f2db7aa8d97fd342948427991d17eee48bc85c9bf46ebddf6f18af9fe54abcbeb2c5ddda571bb79f5f9e921c896a4a0a349e530f7e9260b05cad05166691ca737145596a4d2a1b240b2f14230e0a04140c3915fa6213858fa3b343ee6676148ec37c3515cbd90a4486f83aca072150792b916a0a0114a8184f1ca210d47ff9c05171f3e5d8063ae50d630cd48b94f75afd5f8f8efd5f83547358ff24d16dc4721ddd47ffc08c0d17130103f25200237657086bccc48bc6f49253cdfc4748a60618000a1f16370021128b0352597d19afe9f06250d204e8908875002005b5372932ca22cfaf103567000dcd3d6e09490c143214408a086243c6441be4eb3021e78fd1562bbf05118a6086138bacfa4d440f0d8f6dfa091719f8471f1df8151bd3b6b0e1dd849a4b50d5b9d46180c3fdf89a46c7fdb4ce1c88f36b39b8e6ddbad49f810add39658d973e5cf22983706f92509a35540eddadb8cfe6bef2cf9edf4e43e0c4a846f7507f7387719d3a2986524f8417baf49bb0c0af210add42d6f928836346e761d19f7f51c07cb4f2baa24968c5c5da4547d048929c597f7e851e2edaf1682235599f55af27326e06d2fecdca0bbe5f0f20d6d3c6d98a7163cb305c9c1c4cd088135dd34f78b4032f0c73936def65770981c88ed967e47bfe3db7a09211dab0c48becd0b900e1bab2025569b2b87e5e7db607bd9179b215e7c2f1cb5a1875df4635a90ae492e050be9e3178fb680db76fb21a5bb3b3d20b4775cc871a6356445e7d6ee2a0f0a9fdfaa7436076f0a5f505782d2e7872351fc3c98a30a2d476dad391fe7478539c041c2c7423451babf7af1fb17a5b852c9dddfc312fd5387e19131dbacd7294ad05b3d820e56911a19a090da94d8a89e0d7c2bb52919ae4cbbdaa8cdb6fd6ca73d591c3f9f12ddb97518dfa21baab634cb2fcba0a6b50b51bbd99f45a0afbb0636126f2e67577755173749f18b6a4837979f3e3e9a34d8ee87d794f6b0f35bd7d9f987cf379fcf3f22fdfccd432f5777e8e6e1658367980c6db85e3ae89e8a591ce439b6d57998f43fdc4d2114ff3fc82a26197ae4f4102f5044e1575214c11bac231f810955476ffbeae897be3afab5e38e9ae01a1db5374bc9f3731446bbcb49fd767f3e9cfbf3b85364b3200e3d61bb8c5e22c238b3d5ae9a4fd982f19c6b34b8b9bc232f51cbfcd7619a67d3da9725ede625150c55a53fd53132a5ddc1164a36ce3222051f5f09613eaeab9c24fb39d41920038e8cb486520fb901353db2685e83736703e832bc3d28f995781bae838b71e9584100e925b9729cbae7aaad445a9da668cb9ff50c055e8d6bb4638384b49bf6e2fb5a145b4130ba8d551ca47eebc0dd83bae8341d4c6807c24ed9cd41613497cf1a8193bc7e87822af537772c488e8962e336caf61728bc94fd6c1e548a6f91ad3d8c1b19ff0d8a336d03988f8efe1292c526934e610d008caef50d1a5d1bc07c74e59050ded500c0e85adfa0d1b5011c46779384913caa1184c4c6db024207de86b4a1a05649b281ef01c0f132dfe061b20016a38b42928552c9dc7f8646d67c01c7c57c361f55f9c04baef1765f8131351fa021315f3b09182f1103906dad2c868143fa5984b235bd35c35594071b3c3c45c2538378cf7a5fb10df7dc23f8f94cda7eee56d36592ae30abca539049f77df4f0e86c767ddb714c2bede12e8a833c8cf0c9f7d1977584e87d18d08df347607a2e39bea71bcf7bba074a488cdeb7d974e2f9691bbb7f20afdb986386f2811b03ebe98d9bf6e908880e860e4f1d3f7683798ac1693c79b3e7aacdfb3298043994f29599fdf0dd1e9a61cf9a0430bd6766760f9b28aa0687f27916000a932207848841a01ddf1cb5358ff5c32316cdcf678f7a7b7d347e9fab955db4f5d7e479f7e641de830db2d590e8e5a28f5e86b9ca543dfab17e5d0f3dff419fe17b73cfba9a4dca91039ba9852e066c162b652ce0396ae3a336963c080164cee17dc886c940d2d111f3324a825514769ea467166cbacf0454ca15596e48f2e327dc4c1c338df04a599d93c4cf7ee2e5cca81e3cbea5d89cc42d1df550061ab93bdf20ac5fef880e42e2746836015f4de9b4737c46e56b9b0771fd7c5bfdc45ea5fad80347f27c68f0050cbddf3159f8160b5870c8592d5d0ecbcfb7688ff6b9aa99459e9145511f4c0d5be22f200fd3fc7448cbc6eb1d55fa363f86a7b39f5f356c3f5e0cd8e76fa5262154c3eb4a466f9d6936a8dcffe64ad6a392ac06618fa7efa449f59dc4def4d24c9964a50ebca43ae45798565e445d6b6b3f7ddddc9e698d9cbb9cb2530ee04d9aad7a00908d4141b8ac77f765bac3c370d71e550faf5b817761d607127489f8b897059689c62daee6f0f19be506bb6c113544a86005d787b28183cfc375998f68658fcdb7e1e3d57fc55decb9f15fdfd898e582477dddf1d3e959541498cfde4f206596be444918611d79786bf3517952b2a3a69304c4a0124201b5d210a3eac753c08e57b5ca6f0fda7a589fae26d3b4729a0050e94ca1b0d064e10dcce7ab8eac579225424aa9c24021a25078872d105c5b8e47e2116d8b4783779406af5b9e78f989b05b3bd7d3fea2337c540f1bac6d5027db2e6f00d971851f5738709fdfd49c90c92073b7af0216eff9952d0c37f91eed1560f1eb193816eb9f2d3c629791a24630fc3a1fdb01f7f88aeff01e89f5f2806b76edfbf1d6282e341b5d719d662b2c810100f8c4aa2a686b0041918d0186efb5841366d20a607a059c38fbd7ffd1dcf3c62dbca4d7deea6d482b636ce641224fed208586e70a85c51d0f500307c7835afc0050c99a5202a3de07b8854bba2c506d385a2b0daa9fcf6ed99d47d8b91fb90dd4e7d5fdf97219a55942ff9d74ff146b97fc70d37d47979b2c680eb13749f1e66f16db76d79bb57c33c0377727a7a6f311084235bc523906faf4a12d1ab9bc08d004d176abd83118c8a15aa8dc03899416f5e9f8b53693b5462ef7fd5a794edb76a5bbf394c5370655026a0604becd8f21bdaeed911860b3945e7fa707d40d881d370c5e31a167a1561f88b8b79f3ea85b804f97349a39be5c725c9fe35a9207e9ea1c59f5bc913c5432736074b668a1e74a066bdd8058263daa96bf4602ff242358b70de8bfd16ae8166c216780b56121c138bc1e3b9a16baf7a56cd260544824998851e1c53214630d2d1e4e0fb79c2183ca480fd8f82e5b99a46d73fed728865fb003f92a9b44f936481459f3bd78d8944917bdf472173d932c2a7d93d1c7d2f550442f51e7bec3ce634e3abd8e142eba3ba8896c93cee2563b813c906dfa16cc30df9191d5e9de8312a7b369d91959e0c599ad7d05201b5e538f23eacdf296c9f632c2f33d27603268de8cba5b7c4d812499b8424597242394575f92347071b63425a4dc4ac60ebf86269b59e2e0ae65bbaf208bd639f25177713405889ac50fdc0a091fe5c5e66cef7f0ce256bc2a4139210aadd9d34320f092400aa7f904c82eb4c8a01689792940f93cc085f81c2d3c0fcf1a445cc3ef4de6ae338611c78710637908e1451560766ae70f9e7c3d69d423c2cfb38756f9395bb75c8d6278653049b7dccde5ecea8e8949539647beb964cac9eb34d89ac1d7514e577dd75eb2c7985ac3cf553810e694f3f32ce4fcc3e79bcfe71f917efee6a197abbb1e146d33a7dd6423a01d744fc52c0e723402cc838cfd811d513ce0ff0759c524eb38cf455de71ecbd9e1e3bc5577f4b6af8e7ee9aba35f3bee68f660a2656729797e8ec288f5f2e9b47b9ca3676e1f4a79de793adb3f1feaca7497248c56417c7a729bd17f6db7fed337bf9d9edc8741b925aad84131cd9bf76beec866411c7ac27619bd44a471286984e740d633eee0d99b7a74c3eebe3809355d49b94d334eb23a3f9fc20211aa55eb48fa40efede4974ffab59581fb19b8f8b27fcf4255a69431d59172a7cda894754f1b50976749ad32ccb667881ac5f10c6185e4fca97cb97cb35a6704ad78e12522f05cf45d74654e9e3fcd8275aaa6cb8b3a3c7f9acfe60f1d6f94e74fd771b0bc27e126a30bc94ced5e94b31c2565b8037a90f331c917fd4df2c59625b244b18aa6dd17acddf6d15bc9da8b27cbfba4b2a165d9daa6cf79902c181a35dbcf6cc75c36b4b8059bd9935a36dd55ec4982cb28232d4bc400475924fe655398774f3b4ff3b01cb9d07d4712556661ae48e634a96e366604e3f9865aaa8c43dc12e59c504553e1ec38ed4319fba4d195e55de4d86ddedad4026cded637c8e66d03981735aadb6b554bc61a60a38760a1e85ebc8179f1e41a9feaad30088a51d4864269e140bd50a14a54a268a447591b5e9346ae9113b5f4749447ba5436c038756d3805551cb003357a757dd016185d20304a1cdcc281429db2da083c461d008ad206c13b50f629d9dc92acf2a42bc86281319a7838942001d8999a32706997e621da79b6b4c8e25aa9e9031a68100ab572a0f82e08c3d209b2d054991c3c4625008ad207c13b50f699948b57bd59efe1304a1810940216ce939bca53bd740ce5d18d658544b0c36ccf953c9edb9e2a970b1df752ca5ce8b59fdae63e4383740e2cce4700ec40839e191c158e7b7a5110d951c9583f83ab9fcf741f11c19cc7faf3decee8969934de0dadb5d9439cb69c359de7faec5b59599deb310525710178534dee590515688feaca2ec47708fd319c8eec389598b463c691d46bee437004fd2544847ab734ba61a79c3ae3e26814b5a3c3524f794bbc9cce6a9c755e7a50df0dbaa3dab63bcaa2efe83ca9e8cef572e79abfbc4a3c5fafa9a0045fa2b859f6f617931fd3c42f422ae9d133450704c9598dce2bbe79ba28917d7525d4b258b9e52d7c27d92706df472caf84f07d43727fe4b85f00d743ce9b8680f3b87358fb2780dbb2ae23b8c52e2ded4011d1874dbaec3a6e0ae0183d2bada89eedda86167b9e059beea315816eb7312d1baa8f3b3f37d58bfe2609a3565e938ea6b76f6deee1361cd3ebf8fdb9a372176ec69d553b87f1a8d8ad90086102984af7b24cf91e2d35ba88c6c2581491d4572e8698fad6058e9123981ec0224d1cb5403b8ac45905b0e88eebdf0a498f0f709fba7e52c8242be93c2511970ea5f3fefe64c2badd1e0c96637d9c773e193d5cd559e85c5e303b7944efa4d8ad63e730952e0db4f3a2cf85383a4f8a9dc37bd4f0d647f7562061e7d9f927a7ab58f6940ecc4fab344e97eeced073ba026619693fb3d07bb6af3d5f0329520f3ace4b20ad5aeb61e1b78eea4f08aa75567c1cc6a3caf39f81cc534af1ae0dbebed7a463c037b60eb10071c71558077f3bafbc3da6e38ab3425245c4e33bb5a71be63afc1edd19bd3c8cb7ddc0ab21ce830c75f67b19a51e3fbc580a5557e5f2c5dfa94e4f031a3e10c1341ef490c451d331971acebaaec675d47676d911ab2c14ba9991bc78d19a484bed844c5ec22e49dcf535e92a88b03ebc1c4acb731dc51d2c5cb302a8549f0f8e2c8add659ce1254449e3f65efb9cee59e75fa22270ce8150a39c05191d3f3db7674cc64e57a45e26447593efc5e02f87fc90aed365163c47c1ed3670f2870fe63648ffa0aa9864915fa4b729730fee0523dd3cb2348cbc048a9182a4b751ba5c7aa17a8bee2379f141ef16d71f5f237a74f147ea47f2e58b3f4a1fc88a6e02819778c21a21c93da44da9706541b12daea61f685d8e65a7fa1ef390ea2f2f0aa2413a4be3b89d22d01d65b04e5fd27819b522f39dd1d25546758c17d1db21bccad771ea97f45b422d742f3bcc0edf65f44c8a828a4e98b8ef31ed0db4cb50e16d6495d7b1d758efa9b517942f3f7c21bcca4916b2d116960855d1647eae8d9bd8b139b576231345c2b4bda69baa59e32697d416814cce2d70dcaca80d4ffc6cc90cf64b7a188ce6d448a4e6431c390d549a3bcb04c9d54b106eda5e133f84cebe469b9cd9536c4dc6d126c0aa8fe6981ba205843a22da900eb9b16a44d2dcb052682d4a2a4034ef8608ed29fb06479d3f074b89efe864b12c41615851a2f36205875047a04cc9cb19295d1d99fd8601b057b88d746a642fafb64574e23cdd4c3083dc1b846663eddbe5eda0a7b5761d41abdbeae93ab1bbbd6adea3386a632b248b42c8aeaf9bf708d3681379117a1d65abce8f3bc675194668c5ee45045425cc37587bb0008e0a230ac9f6e2d55a5dec101c95c5b17ad82cc8027a7adfc799741a86c8f4744f42a4b3bf79b0577aae8a363e65b55be290aa6abe808a8af9eca6a6eec3af64e1a0a576ed8f4a6aa44a8af600e88ea37aeb4dbde514ae17e5562ad2ab15a1ba80b9143ed6973cd6979c8c5fa897fa92b37441f7ce2dbbb6d96654a6c07ff5914cac4e5612ddaf49c8de8f745776f043b42a836f30da7ce48fa43d95f5d28aae29dacddb1da1fa7497f6850f55e94c5ee21e2a0e7e5af4d0498f7ed779baa85fa71a78138ec55fdd3beabaf86baf95382f2fb1ba737e0e8514eba6eb60ca43290cba3bed01e7d5e603745c65be3a9c56dd1edafce48f6bce7f442469c2d86c106d4f849d1bb25dbfde29d9f1c43ce171bb91105ee668a708b4ca38639761a68f07403d3cfce9e4c18f540bd60b06d084d5db9a1aa6d185dc27411bf2df4deb23b3820b8c8c7d9b56c3316591c5cf623d6400c6b0368eba8a73dd791b52e4633bc9898c9b5c2a14fb3da6c55fab7d86c1f0f3ed35469106ddbf9df46c3f8d61bb94ae39cf5a815f6998e6b05867cf5970f1e1d385e51adbb7fef9d657f76ffe51fbcbcf99ae7367e8fd7fd45de8850ef79177f93c29c83a8b9a188e8b2809b2ef7a1de1cea3e5b20cf3f28e7798d3276677554653ad3d1a1dc67d12ac1afebba1459391f8a620abebaa6360706d10688c308430540998439c313f7a2ba5db4632bceebd7d2a87c3cd20025d4f88ba41150665aedcab41b91ed7ebc1da236ac772eddd4d1e93d878b65f9ebb585abc15a358817686ccf699d78774696fcc5418865d54e6e64c63ccc8c48be1c57de930fe8324e5934cb2b80d8ab29e206d5946e9529e2a3d1fd49e5ead0d5d1f379777d1f3d89600df03f9b25976ddc9c5865a0874c9913c270b937768f7e4a57cbbf6dda4cdf97aad28f3e2e5626eb5de5011eade607dccfdf762a05e6eca27d6c5d5b7f2bf4e5a864334fc0edef7e9a9fbb56ca7a5aebe855f836449ae23f485889f63c8716d7a5c9bfbc542ec176585e167dcfa3fa6a291cd75735b9e98b328e5b61f434f1c09537af67345035de19a63a17f2ed202f50cfebd036f24ba487c043bf6a15cf56edb74d76ffe3d5f44c1320b56b9e5fa65300cbb7ef7a3782af744b375ccb6ecc9944f8215b6cdbd79fb5b07f2bfa6fd84d13a8835284511bdec66d4248c63419ea3242a9856963e3a935b2cf11da8c3859688ece7b31e7b097ff0778136b1fb3389689fe7791a465b61ad6dcbe61176e52b6ed170952c4e76de1e00b4f108ed4829bd4badba01732aaf515926938ee5fde97fe1198423af3db90df2da9ddd46fce69493f14fc9258949414ecec362fb367d16e465114941cae9085a3fd04541b252ef067199a4842eb228298405b4577eeab1b75bea2ebe72607527dc874bb2aff1ab9e15cdce9968266114756f6dae29b8f4ee8c113454fcf83c00acf0482405690289a350caa22bc9d11b2120d3260bc6463c3518d6bd986af04473104fc28c0e22b565110b3d616d43ca64f471de976872e319482261aef4238830074ce4af9cada1c48e977f7caaf9853706f1e3c70488a0426dfb144309877a13450937c62f8ead28411d8994350085b21dcaa86d48ca3b315374af5fbd7ae345c854e3e941ce547cd715b56177ddf2bd83e288c2804032b57d68a12d492c32fda3882fb9017aef5e5200fe4de010515778bd494acf59aa739085e065a75916d6f0480b7633a5732d46403f875b6ca6a6289c25ba4dbccd18ab2b384d93ae4594e909de2eaba177a4f534063480d489fcd7163c966543c85e35ee72eb930b01032591308379976206244a6747b6942380a65e4407a0781ad2b24f011f6445f91e21503b84a50d201912800dd494bca3a96ca54a0aba174de56c4d6033156950efa6589bee0575e80d55674443c8de54b7d4d2db225223ca0ce200d3682ef3d22965b32ba79dce9801f9365f4bb67e3c03a6f6e3d833e09889a70fe068ef6b601e95051beea37093911f3f029599200187649c0335d0bcb24ea6622028c6dfbdcc2a666902c6014f81da3490b7e8563887360ad4e3e95fdea66a106424de8b3c43814223626d20c983e00dc40fed6e2a0a528788eea55667e626a02a4132b611636632bb6bd297c8ee7b3352992314da361903c96c7be6b445762f2383486c33faba5ab35a66e58d24520b3430935ba447b7cdde66791b704ad2025fdc963c92f5e570cdeac69d860e834137ffea8547cdbf0036493b198b0244e8e8530522b3a7ad04195ef7ae079b514b749544a054ed2011ee41a60c060808bda5bab611645dfe752fcbba8c9a84385f467bfce4baaa5b429e9a1fa5713e783330f6076862120ca4e811badb6cc818954ed624a57b49d69c456d4166193ee0918aa140db0f20b6c16d0ab96c6919154077d3f303c889e8d3a090cfdca4fc000c19ba2705a1495f222b3f2c8c55e56a903190cc4ecd0fc00c9dd2d3fca53480950d71a3c12cf049dd196ccd42f4a08bc568a937d8cb9bc47990ec8a332ad73bda4eb2e8e136662b1fef775acb5f8b965e7480d66c8e5f11b4062f17388974e9b5968561c8c4b9abe80b8d91aaf489d12ab40dc2d0e768f7926ec6376d796ff371883730746421596cb2008be9e5e124af616a18b367316dd47a61bd039f792583eee1902b9909fd536dc9cb6105ad5c3eccdf3a0a56b7bda96076a162b5c72a51b232d674a1664df9dab3806b706ffca6054a8486ecebb69799ceb6f2643102c9cbebee0d1c5b33da84aa7ecc6993999e8a9941e9aa1f0d336759b5635ed95022f34023337157f43aadc3a21e31bd88b7de6c4ec3455fd3a2f2cb0b806882029be4049373bb4b47dec3494e361b1370b03763972839a5a048d6a08940e2be4a6557b0d56bacb1ed761f830026691bd59e6319a023ef0fb2aa6493339ecd464646bffb8c6cf226716c00a8d0892cc39af527bc138d2fd3a16428119e668c59b323b493302937104975c95eb5a07a5c9876d64a36e5663f814cead38a02b9a17f326da67010c70c7097aaa362d176ca3b4c4b258b773a292dab454a3f0e179d999c849ebd4cc3ab9c24fbb837f432a70527f199d7306697396dd413b9cc0107dd8baf1b9c097dffc75097396519381d416bc14904ad863113b436ea89081a38e85e040d9c8909099a90454b53f0a0762a41744881a6ec1a1654e91a188fc462d4f42bc1d8944e48a25917b89e2cb75ba8a4d8eaee03e96eb2920bd3d1afccc253374969655f5798ca6dbbadbe04db3db2d119c20148354cd150f20d4ff1a4243d5fa7796428e1ed366ac96ee0ad259aeb72c2920c53d2b704c3533821c9155382698a2fd85025c32e990dd59d4f569a5172fa1569745a2724d77c72274da9069aa964da3e2997aae3c9ca33424cbfd28c4ce78464f953b2b925d92c0ef25c5b3df36d5452ccc25b8ab0d0e564e5574649bfc22b9bc2c949ee03575ec8488481c67ab2cc3574126a681013976e84a421c41c99e609c9fb5d1086653dde8599b30368a69271ae89a574431d4f56ae1162fa9568643a2724cb9f497902d0be3461c055b2bb07b59459b6a3c9ca2a4044bf320a4cd78464f386d26b740dd26aa092cf1ad85242db9d4ded9a191c7dbfc209ced614c5731bdf662aa255236d3135ac4f8977aa50a9d2b5314201e6691a4888f9f99c8220bf44b99601cbc049c5750f632aa12ceac9e85060d03d491d30131310b4282459a854910d944cc876108622c6a09d8a808943ee47bcc41918bf70dd875fc942255b0d9044b476006692c5209d88608923ee45ae44ee8f5facf44b6d81c07eaa427751fbcab6ee3ab2c004c0eeeaaceb2f366f5437e1eeba236c42b7bbe443d30bcc10cd307d7dce54ce04c5a3760e0ce281b96b88473a95e7ec927177af7625b3a0ad78077cca1eadd36af495a0c8d684082a4ba52711b9ae32e9f1a302e4557711d826c99330a67bd143e8d7ecfca93563bd4b603d689d57a920b081d2c39326c0d80779598a12da9f42737955fa349c4c6524be29c8ea3a0b2e3e7cba787adefd3ff2901480963c1f6520cd9e8d425d00a2f50ce31efca92832fceec5119f21ed6db6e66def025919060a49e4c0201194185e88ecf148f585ce57654ac908ba971b093f7515d88774d9bdf6ba2a339b7c2fe334283cc9f6fd078b6c1524a727e1262fca7bef242db60d7f7fccc92ccecab9cbdf9f16d946382895d8ee49d116bcd393dd07489078b969236885fb08485a5f714442ec90804c8050237c9c4bf0941f14cddb7bb888a5fd1d47b63d120b28447f0ac4deba521cc45db8042a384beda792e054b541709480a743c0a9aa5b0dce990e62091c8e5c881a16d00a1038c20c2c77296085c194a8c1225710721010478f61d4469241c5ee10ea4d1083593820dc20a06231322f2ec53529cb5588a0619fbd210859305dcea26385c10c78db4e388ab317494e0a2e6304af09aa0c4b8d0b8e580aad54d14cfe694857339f95630613e541c305013577266c573219a3628941704a5e320e4f8897cc67252a26b60c42c57cd647a5b121e2e0fa5de1ea460268831e5743ca26265db2cf22155db1a0fa5de818010a78fdced486010aaddf51fbc507da4b1bd4b40bb531add146bf5321321aed4e80d6efa87619a11dc08e251431136385a266e02c904b8e1208ac462775ac0f8cb7feac465545748088aa8f4a34d5ed3d84a5fa862391cfb2e6ccb63cd6a0f9a189a8767c0848605f11b4cd569ea938fd02efaf2d97a1723c5b4df7215dc2636abe2a11ddacca4dfdea5bf95f293e014889f633c964f2d8fa8a23cabfe78b285866c12a0710b5be1ab9152ea36752c0969304b08d9ef1d1803e90e6aa8e81149d21e0b56dcb2b0700d7eebe9a46cefdc27ba2706c959f8fc126f1f99cb5a95633847f59d41aa5c8180c5c4a12d2086214bebb6963069886ec99568c7b9cebf08b83428969c3cab823b8c45478fae1853071527ef0902a5af87976e10b8f0be08dc2be32e74febee4dc52229b09c3259139051883754136bc7e254062b21ca99fd2c1d3c030431018c8f835b77a87c85bc6b8a2d0984457712a8856c73424ecd7a78fbe414eb9fd5601603ae4f57d3c83bcb18d4f06292389f6d185775b4957990572c0446030327e1083c6c0c0f403e70d9624cb718028aac2d39b0940a691388312a978726e60ed797d829bec0507803d2f025e6c8b7de161978c70544424b0c229da6a855a38140663219b158b72f80db4aaf9f31d3f9ec35c8fa96814a099534809888fb18b5b076b8aef92ef1558d406b1385af68076ef5b69aa14b604cba50782979582b88731a57d3faf83b9438b0df6d3ffaccdb839bd1b66bd419ebf6e83b173d204400671fd200a350de4cc24275ec8241177dad604d1ecaa0354444937b8ac00a5de4bd2c5ca8728b26dfe0522f4aeac44a2f7eb927167561f04befca8d59d874235b2f2217956da484aa5a42bcd4e2a01231c044bde026735710980599b97d07dc438a2672a70fde107423a9afe78dba800ec3d250038715ce74a965d800f01aeb4f6c852f6facf8ac26fe5ef423d3afceae22829bd1a6b3af38b04ebeb378143da63f592420b692658d34169aa429be9af5d6b00c35ac1e35c21f6d64120efbc305136f83890fda5222a25a8189661d752bacad1e1102606f8e464bd4c1a26e2ff3e5e8b056b307950863e19a36f73d75c0a6cc4b2dc06077372d48c9f58f2c4414c7d591b7bad50f1a19abe00cd6568f4a0483374e627d48244f3354d84a834a87a2e0bc765b54d1e9609069563daed87529b917f7c979a89a396edcab1b6184e34d254c56877d1b76d3f1e655d791452c7b11481d0580d9f048d1590c5397714d7567b229c4b82269a3419a64fadd7926410cab4b8da70a4eeb55d3ad2687d75a3e9aae35e5a307fd0e209d277ba6e189812a179b76c97a0d2a556e361f9cecc9d526ab818e2e6b79620ac9a2839353d82f62381d05840f8a29773b1eea8b9c7e0d6ff9a94d5fe8d4e762b35e3a15bb4bbe24346c90cbcb46f346315c38ba6d60cb5e60e1b8ba3baad42f20100eb461b051b720251c903d1cc371f5c00121b04b8323601b2daaa0962a8e9984a929fb82392a7dd6e7c45aae9aab82a948ed57298992eaaf12e234bd83ca32a93d338f2b2eaacd46a428a906c192b2a44ad66a5ea31854edec89dd5c854b259b918a9808a9929a9852b64a5f74eaf7d1271be1728b0a5eaa6b344a89c5ab344a28368a9853f7d6277fa1b27f0aeeaa2a054aa9c56a054a6835080e53f5d427578502740a96a205eba4544a4bd64948445e25ebf7d13f1ba16a685afc54955153108d155243396cf05a4dafd73e790e55e452705b55c44b4a3156c64b422bfefcdca8a73eb9cad68652705356464a4a1b54484a42933469a31a739fdc6a572b52f04b5eda484a175cdc4842992c698026f61e4e9c62f51c5d9681e9c8d58409c9c955ac53bd2bc47b51889e34ab831d53d94a2e323ecaaabd884441f55e783ae0240f38ae0ec58a293122a15f5284441831508684a31dcc4b81e1e98e6ea6fa054cb6a43c063f5aa040467bb0601a0d044b7724ebbd478201b1c1ebbd351289d0c0d3cb3b22b15c83f251362a15f2aa0e9a7e7e05b68e2404a9dfa0c30fb8da034e8a58efc10b87c4020f7aee74739ef1951d004661c51f5a64c8ca3f3063d730e864f51ebab86107ea0d4842e2b0b20442749aac30011787a2c10caca08092adf6d2a0bc9054e7c907e754791969201ffd5f444259dce1eb4755be77fe3a10cbf8debe6a6ce57742af18b114ef0c4e496a2963fe54cb15610c0f221d3d0708b102560128160fc49709eccbc67582ecead3bbb3d2005a05bbbfdf9d518090ac8b4d10cfd30589f3fdeff360bd8e92655e37dbff7072bf0e423ae4d9bfde9f9e7c5bc549fefef46b51ac7f3f3bcbb778f357ab28ccd23c7d2e5e85e9ea2c58a4676f5fbffefbd99b3767ab1d8eb3306738fa8e1b68dd519166c192705fcba76b0b721d6579711914c197a074b8cd162b016c9f09bcc5ad9a9f551fed64dfc2fc14fb54581578f9ef5d93ff1ec471f012fdf3d5f9e5ddab2d6044f25773daf72b185bc3412ae9cb15b5abb604124050f886b4e97d1850f3ab4ab7de4af23e4be3cd2a41d2becb11dc1741194bc162d8ffa48de263ba2237ab7546f2a08da8f5411bdd2c58a720bad6076d74b7379fcfdb7876bf6823983fcc1eda0876bf6823782071bbfdf607ede6d7c1b776f3ed0ffa131c09f31b194defd52a883802f63f69a3602a02f0a20a170a289512b754b8857926acccb64ee497b98e0e40533f59e90139460d5d8035ee4c1f7045b5784cf27a5b72941e54ccec86530537a6d227dc1a0882a8ba579077f06711ccf9455afd663eca32a71a383820d99a1cdda29865a4721eb3e85a1f0cd0dd24e51d358fabfad500d175240e69f79b3692e738587e5a51b37a294816f7491be5e57d1b4ff9f728949232739f9562c2b16a28271582311b2cfc088cfad71214b9a95410de4602ae3ee4084ab673c6c4f697a1d4cc8794fe1afdf801691afedb689613a5d0df2a1290692e1ea0dd98d78cd30eecb466ae83a2641f55362f7582e4b6392c7ed75f0ed966bd4ef9f135bf1ef042c07d6176eb01c1a9b32cd0e61d9bbcccc302d1e895bf3ac0d13ee126a79db9d92e102920953925e508ff2c02c178ed734fbab99c5dddf15bf2f62703149f3e3ef228b63f9929c9eb28a7dc035465f5415f619e7ff87cf3f9fc23a736eb5ff5115dddf1fa69ff93360a8137669ca1d0fc08f63fe913b10f8b6b510187cac991fcc1ed417f98ec41ff20ab98646d04d56ffabe90220abf92a208de700e11e67773646f25c8deda20fb4582ec171b64bf4a90fd6a32f59cf7ccc877364bc9f3731446bb0094169ad6177d5df7702e9ed5f7bf99209905712860d9fda86f16452f11e1379cfa47fde5992d842375f59b8102652265da6a541e422347373973088c30b03282444c1aa60fd4684a3ebe5d3b36a3a08815c9052947ece1e8b228b6e11a6d8f13141e2347e16ce2381d9f242bd3665d8ed6cd8565beb575bdc308f53cefb2b6a33ea3a7cb245d09fbe4fe47a3fb3cf122afcf2bb7d9f52d4744f98349f3bb881a97e59d782a20623f0de1ffbe2f4bcd273f021e55f3fbf166d1403117c229b8fa6d2c7aadfd1ad8dfc5228256f37611c570343f7c991f9e54c73685549e73889a5ff5d75d2eacdcfd4ffa4111e513408ecdd56f877b48d088d3b65acd2abc1acb598de2b89e47b69eeb1b3720c41ebc99533f849677f6612384dfec7f32705724c12a0ab9296e7e3588f0da88b15d1bb320313af964b9a1f69260ee321f0e5713c1e2e0ef56d38346d24333e6f3d47071029393473e93801f49c4b16ac8a00ac1714f1cd99ee8253c6c51d4871b21f6adf9705cc9e04acea0da3d7e96b3066a8d35ad85a5f775b91d2088b1fa32d1c5540654d699ccf8484b598ab3c14457ab9e8badf0aa91eb89af0e9edea46dd78c49d828e294a78994a375529a46379a43489a6fe17290273b111adcb4ae46cd0552d888da2c58f387c9b549f3a8e097d2fe2713cfdc4b9484118786f959fff20532143e8ed442e840c72a301bd90747ed3a4ded2ac951ec4dc6d4c8f5c44c07cf51d2c62c6958a901bbe01f19420d8942da8e792b1f4bd4c1b097e11eeeb267d77cacc221fb19c014c4be17a114b5d17244b074ec406453608bfa1c49902d477c70debef3e5324ab3242827911b12f7c9e476a920c946081e6a7ed6df3f3759c0eff0d56fa358871954d2d2b739efb22d6a6139fafb7c2da746d95d04fc8b0dfedb580458b7eaa3fb8101c16f7a664051f57c6c68d79913d1a2b5ee86bb01f73cd36e936b3d9f431bf0c76b6e235da35dedd35adbe8f5a0a96f74911d358e6af25956fa7b2b2443a97342c15a777d32e19fd4303ff7f7acc628fc5b86e42e7a2659547238fa581a3845f412712f6d408809e848b9b345330fc9404a56ab16a8ad7e5523d753ad3a787ad6aa0efe82417350f8ce3fe1907b62d2316207e7dc19f6e1e5685f4bc2a563fd6b48b7fb310d34c7ebb1515f8fa169e66d2d5e194a3d8b57de7a0a16ef41a6ba798ce9eef05cf90639db59f8a8afba8f197458228e1974e4c88e1974e48d7d67d0799cf336d5ee170304fc5ad8fda28de0cf072ebdc0f60793e6c7144090adbd37d702315b1df7497fa3213129d5be782a613f186c7d3f7d92a2a624a0377b4c8652cf1e93b79e823d76fe24ad5ec07d32402939659c5b9d30ce9fa40511b84f0628e7b3f9038f6bf79b0192eb3858de9370935169e091b5bf6923bd28791e25a58395635efb8b0142c9645c584dc6c59630f0390cf7c900a590ed66ff93190a59c61be1a3015ad817c4fe6e84ec1ecc7cd3fe6231ba79597856245bf8ac6f3249089fd9105e36121d61cdaf4688600eceec385836db3d974f82cb2823c02e280131eaa2ac2ff9b2119e58b4be1820a4c349f3b024553a6610c4e8c15b4533a87641002bf4e71bba9f0a1e2e1842bb8339a13aad6adfc6cc7d32ba2e8231b6bffc1c965747299d0cba30b4cc864ef5e4c552e38990e96839987d57b760e62504ccbe2b2037930cc6be13287b9314e8a0dcd9f59af0fff24307b9e1c21de24588e7f08e2a86e789f7f9081f0d7c261557a4a7050988c18a89d384dfebea1ffbb91d6268e05f86709f0e7d85fa7f2062d68df5aa1df0e1888ff5dbc342eb5e4560f1ec089845570d8a27e44d8a0ebc5be792d72b2a58b74e616b4c01ead625f8b406033c543d99afd33cea4e3f4ad11beb4504d314f4a1532c91732493933151fa14ced7eb380a832f51cc89b6f0d108edc7344131f3df8d907f2659f44c9b42651ed96fa623c6f0729f8d50cfd345d9f02bc007e653bf31745e538e3b57309c946eed2ac5a6491f865a76f044c0de8e8e0225a0810843e9076a08cd614b068373e80c48cb2b0572e8064edd8bc1397406a4f79502b974234b01ac00d57f17522da99b248c80a07ae8fb61aac16eb2bbeaf760a80207cefaea4501723408aa0ffa6e8d1c56797228878e447b4606e3d08924fd2b0a78982bf753b2b925d93e4ed4ffb245d01bae5914d31416acb710df27e198d9fc6c1ccb973e01e74eee9b39d2b23e2f8698f9ae1f50e95e84f6712ef08ef979846f3aa482a01fb03e0e0553b2992d66dc95a6c1fbb152392a9453d03d1c0de03989ff3ec185c992507a543eadd2385d8a35dee460fad18d4992ce3202c5a7709fac462fac6edbc999943172178461ba2ac3f1ba7256e33d18ea0715b2296806a7bdccd9653d29e9fc4c4a774117d15c306643699421998214eec72e6c02ecef4652593584363af6db90fabe1ac73cc878c71bf7c918254fb615c955a387205b4ac6b7ff7498ebbdf1daf95ff132dc866b5e8e660aabbe7e60813c2c93c118dc47555127482f52207da5e3965cd84376e0d292bd2fb2804f15c2feae4f8eb8e64dd7faa2d8f9d9f93bc5ea5723c2b6371ce754c99e7f890a21a8038630ef60166454af51984c78f82e8331ef443647ad8ffa81f2ee651bcbce1fd275bacc82e728b8dd86c7f057c13218cb4efea05a92647c390c198c2d25a97023030258a2a7ba374b43de272e83310b122005496fa374b98458d4fe6a8ef8237981a20f9a4fe628fff81ad1b310c40beeb3cd68bf7c9172a1fa688ef681aca89a0fa07814febb1d7292435a8afb6cf066a76a97054599cd8f7bb6c37f351af34e233fe621559c32ed04c1587442d1c6d0fb6c18c2a683609dbea4f13202222be550161dd1a54db52024f2fc770be457f93a4e5136b110161ddc126a754302ca7db6407d193d93a2a0e21826e02e0a4319def34317faa66fecca0003d5604120f36eeea969199421bc921e98efe6c8af729285e2ed2cf45ddf17e9b502f39c1ad45cd61ff1ab0de26b6a202098abcf663c6dda4b570904e3d8c9cd8a1e41c4181225b06db797419244f3a0284dac38423be5416dbb54bd66e5806cbbb97a09c20de4a8c1e06c3b9b7d8d36b9b0214b81f4edfa293f80addd12e53d6f97de1300bfad07054435092f8a7bba37c7e465c3671e2b13b1807b78eb439f379aec851d2f2bd077fd93c05e0ff34152cdcfb6e3dc9b39aae1b26007e6f8ad324479d458304a5d25256b3d05bdb42824b9b85a1ffa795be374cb791d652b4e1fec7fea37e8679226411492f20acbdf8a02116aae2749db29aca683cc0b3b0bb2809e6876f7d6dc6193fd6285f09e84729cdb8fda683bca5f3bc5057d1f7e250b8feb19c4a7b79c254d8fabd96014d205c87f3baa081c6da905f222db481404f3c9e07afc39bd5a916c295ec7719ff4893f66cc1ed5b9d54bc6ec59baa086cd76e0db37c950ca3b1844df7e6e5ee647f76b128a2e431842ffc4fd70fe215a9517f7dcc85b1f4cd095650078d730f3b32177ef085dc1bbcc04f0dd350266d0552c44a654bfe9af8b858063ffd350de9479ba688ae7b49d16ad2ffa5740c714f1c629e23bc8dd7d79c9a508defea06ffd52f36ec3ada2ea370313e6e74ef8ed3726d93a0e79a0d8e3b195c672f25195e37e62e29345aada5f0d1c7192c0e5d607037463aaff05044f9b064dbb3d81d00f941caa08b25f1d21c7a8a127b0c69de98a89962ff6a0a78690b8e72cb8f8f0e9c293b4c1d834244dd6b033299b402142a944fd07d77afb83c171c131e3d37952907516f1972ccccffaa79fe5b2bc9ce4ce3fd58f876b076624be29c88af67811a75ffc157aac905aad41457bdcb62b5b4286ddee774343b1d20600befa53bf9779a3ad1c4af9b10da7fc902efde97009463d3d2e6ddcc986bf28e86eba5af366e9fe47938369f42c1c49cb9ffad1e997e4cb66c9b5dffda48de262439566729b913c278b362aee93fe4e435e88580da8f9557fcb58aff9fd72ff9381b76db5de142413f65de6777df77f2e22aa7e1bcbb2be295f341457dfcaff7a5ddd3862bd45aec2d199dde6b4ca3c298bab6fe1d72059926b213f6afbcb71799c74b73c3e93cc67f4971ca3de829036ee64d7bb2dedec8c77ea34bf1a68f8304d16222af6776d6412dfae8d6797feb948859341f3eb048e69967ebc219653fe3d5f44c1320b56b9a7e524c7a8b19cb0c6526eef1a3c459ce9c3feae3d7509fd6f1bcdee176d04f41c9c84d13a8885f1b4bf68237cd9a99736aefa477d9924cf5142a789c7c4fe3e0a898483983dfa4495c835dda31a783ab3853c5c814cd4d9daa9489ee7795ad6d6a47d438e9bf2a1d0262edfa0d4c92e9eb6f882536d3f0d860370cb00e0e25258700c46bbd9a682218528f39a92bac7020a6cc9de7a308ec3bc4f375908586488f3a8e2a3e83baabe188c970e6db1d58b2737f9c74d1c535b2f88f920243933de9d81c264226efb9b517b59932200048d87d592324907a31231d9187f72f9620a265126357f31b594f52283d578006983e09493a9ecca7c4ebb923bf5508d97c861895f93b998f2a7fe83a992a869cf29d100c207c1296754d5d378644f39d29f5cf42ed3f0492cada2fd0e026a0bbc79d0a83723280d08b9ab5cc91f3d186a3470708e1bfd5e844486ea0ed59b1adae639df72c94cef34ed8423220b5242e82fdc0aa99fb96fa1f5a55bea217a910023f1f43ee765a4f9feb86937f90c02951434a0e6bcaedb4e402e9ab1fa121086c9de24a5720794ae1c3ab324e3206a67c3ee87facf7cff7739dbc192ccd30589f3ba51f9dc6d156c29cad741b8bd8a5990eb28cb8bcba008be0439d9819c9ed051bf440b92bd3fbdff9e1764f5aa047875ffe787a820afaeaeffd640cc83247a2679f190fe9324ef4f1714ee24df8ac1fbb3ff9966ff3cfbfaebaf67af5ffff654092e95dbb33c0bcfbe44c9d9f642f9ec8eec1ae467c1225b05c9abfc3f63dacf7fdb3b13dffff2df286c907d5f6ea2c5fbebdd967c1e47415e5e0ac4cfa727df567192ff1e6ef2a24ca69da4c596b1ef4fbf16c5faf7b3b37c4b54fe6a1585599aa7cfc5ab305dd1bed2b3b7afdffc72f6e6cd1959accef8e67bb45a585effbdc292e78b989129c61f585dacedc38a5bf2f00fc28b72253677e4b925829cc5c1357c078a6dd9fbfbd34d12fde7866c539544cf51f93ea8b471822f31a9ed9c330cd7de8fb74396bc0459f835a048e6c1b70f2459165fcbb0d96f2cd222dba87096cf416e56eb8ce4018af9cdebd78698cbfc6c3a98dffef5af86986f6f3e9fe3837d638871fe307b4031fed594fa6dea589f08afcba9f589f03e520893f9c4ecd3dd7a15a36dd0fc876d3654d92ae2f5c6eff42c4dbebd3ffd5f5b14bf9fdcfc8fa71acb5f4e3e655467fe7ef2fae47fa32361ddc59836919515998446e1de593832b8c62463f2504aaebcdff5b974ea871cece43b8b2787d085897f16c1bcd1170b1246ab202e2d06faafed867efae6376a91523b8b7e7e6b4bfde3dc0fd18f73175a5b37e77b828382145179396b4458f3fec511cdeefd8b1312aea6cd0ed797a830e54e79fd86eae3b7bf7a51835885a549a8c22ef44e33ba224abe474961d85e3979a68a6b17d4ef95c6dd0b0904e52fd3562ffcb5336630e1b84d9612a5fdb88234766ecfeaf05773abbc28d51dd57c2f55ac9fc5a6ab65aa659bf53a558cffedeb098877cbb9343929e73c641e8ce61a978b9ada6a3bafe6a88629aaabcdebf7ceae63da237218cf9f45d09159ec7d23dc6793da6134371ef699a46c9bb7523d79f51234a98a10b47f3345bacb5ce475f361f807ef16e6f8bc8fb1ca75a4bb49ea2c59833d57035d950b0935644d1d4d4c96180cafb1038b4918d309de5f3ac2fbab5fbc8d37d45c71cc52f2fc1c855113ab6183e5cf87f3ee3c1814f92c88c38eb05f462f11692c03bba35ff518d505472b7f8eed44d81a88d69e04fe427c4256616f8e544dc3ebf6a989a2f530a80699c3b8ba38252e8a3a3ec3dae1a634df7e339509c5d9f5ade9a6272c662f46495f0e42461227b7ba3bf16ca4cb245de17369e3e0f38ed2ff6debecfad6ef7d0c4578175143b88ce7c0e7c918b5b73b016a4ceceb2dbaa9a9e3bdb21fb17ea0c38c1507761ca7c90d7196c6717a43955f96a4d3d37f23bc26feb9cc1b2f3a88fe19923cf7be3873ff0b7e1ee59b0cdfc8cc91f67e92c103bd8f2bffb8f27b5af9f555a8e47183eb0dab80d6e9c275c3047bf931492ea3245845a1ef38c47d354dbf389b8a8353577fb0c04d4e054e3030c47881f47f0bbcdde183fb28a4fb3ced777a6271dc190f6167f412abb728ea239e23265578c7f8957ef3acded5e127cfff2e6d00be38d5d20aa35cc96c5207a711ed10b905d98e67b995a1b1952b453730d6407c5579550c04d8451e55936f23505c06072799aa71b98895ff900dd5b5a9cea85a0fcc1d18c5e0f1feecc45136c76d501b474af1720d5bc56f4c6ff267c1da6fdcca2c2a0adfefec6ecb67a04918e1784daf053f6a580caab19adb0c478d7bd4b863d5b81ab9898e827a14d4e1055592bbe8406c83038eb418ffdd7e1717f1b36b974bf811b83c9af5765d55109fe0cadb6753e1d2ac39ed030db2b13d081f933be37cb98cd22c09ca8cb5de9f5a6cdff06cbce3bddc64416381e4ab208e559718e68701d77dece8403c3a1041248d9abe08146f67544bc3eaf0505e8cce83442c0de17a7e40e05b7d7672eae8519820929c87c5a2d31f9cc965b8db9c1f9a593ebae408fd5f82975a210db771790bbaa31ef5c2cfa717d8f99f9e5e607274ba9f16d2d065ee95ef77ccad5c8d107173a477d133c9a2d2d88f3e96764811bd44bead73dfae336f476ac88de29891c640d7aab27b4fd87d3bc273fb145ca54d1a8f89aade511d3a0fdd53e33dc387e285a8f1b3fdbede72b2bab49b9b30049eb9a93a0873f578f3e6663ec379d327a4c347613e1f6ab2a1c7986e20cf95c30fb7b42dae168fa98c3c32f398cac8a32d704c65b497aac153193dce4db2586a21f4fdfee7cf873ac583ff544bc73c4e98eda373eed8dbda019bd8d1d3fe784f6252ee8cf22cd3879c68ea8ec4138fd71883ed78fed45d159173f17ce4c9dc387feaae42c9f9d37c36f75c51e4fce93a0e96f724dc64548eed17eb45395b51523a9e15c6b6f1645d743659175be2f1573f5a68bce71edaa2ec2afbd0c59327ff5789c85306a2664cf3205930245be29bf9a2b144e4c1cb37f3c7aa12d5ee417f125c4619f151a4a2c4791785e46553b80f8f0e2ecdc3925261787e04b87cab57718053b516c52c586ce71b6a0d319e3c0b747342155585cf6f106a79ada58559e9931d99a17428c9ac466138f1ccf4a60979bcb7dda47e12fae9221794d04927c9a1baf551d7cb67ca6f3346b470d8989c27ef8e48a6207667a6f22c8dd3a4d91b2c9f23b95ef8a1b4fb7e98d1fb123b80e71863586c7d2c87de16b4c7d86fac9fa69ba72edf77801d76f6e803eacc93c502e2b6786532a0d6c9d7691e1db58db34dac8889b1d12cbed5896ffd549e6bcfd7eb380a832f515c0babe509f9639af843f69964540042b72294fb5179c3354f1725a2af2ec479cafce5c953d44161c69e14df0164781c91f6037366aa0c22f367dc420f9eb671117107d95c01fe7493df55eca88b8caf402f9de580ad57ed4d1246ad70713f53d393ce3990e4a1a3d0381c2f55bac632973bd381275523a2f5b09f8b487d65f6ec69657c4a36b724db47d21d9785fdb2e82ec0f1c97334581d89ffe4fd7d42ab54af7ff4ddd6627d9cfbe6b47f6fab979c54eef1c2f69aa664345b75f8a872dc6c7f8697aa9dd83c966a6aeb8d654679ecffb44ae374e9e63e38a7d338cb48fbeedc2632d8609efa500b364bf82e08c352b017c74b12f74b12df66b3f7ddb627a1aa6abd1f85c95e98f63c54ea531b5f78855ba5b5cce353fd68d66a7c733a2845e894f110756937d7d815e687205baa02bec6b96e1b8fd071e53a3ca3ace29ff5df6c989f239b5b78839721c36723ed2279686916de1759b0708903552f5a8bb2b13bb7aea3d7a8246feb413fa78af59c92163805bcd6e8664146f51535f633e6c5ad0b42e73950df13989b50e5e81ed275bacc82e728b8dd0618fc70e55f83f08f208e4916f943789b320e79676c54a167691839dfb59282a4b751ba5c3a53ba45f591bcb8d2b8c5f3c7d7881e5ffc90f7917cf9e287ba07b2a2fa3870be76af9191dc31c4bdc29305459962cc2d98a61cda4eb13de621d546cecbbe41384be9805a4f08ddd005ebf4258d97512becca09255d505485384bdc0ed955be8e537fe4de126a253aef0d3b5c97d133290a2a3561e2b63bb4b7408fb132db6b586fc3ac31de53932a28a3f57c20bbca4916b2f75c16c8d4d7cd36d9f0ebcbe539b51c23478dc0a0bba69ba133bee689cf16272ed7d6f86e56d48226eebb2d83f9921e2ea23935f3a8451047de06ac78e6648ef0ea250837ed43ba3bf1b3afd12667b6171b0370c8574df5e1b7bce83a1e809df208392502f29da766fc3965caa7f3dc1ee6e9f8d3ed750f7b03e29acab9529b9ea391b861ee0d06e7d176ed90ab32691cd5904bb901212389ed5b4a7cb98f207afc3aca56bead441f696b06d9d1a39094f706c7b5734c05289ea6b280daffbbeb49af710a0ce27b12a2b8ff66ba89759bc07088357a1f7e258be3129dee12a5bd034be9b8d47d2cf59cc275b1d04b1d72b522d992bd02396641753b5d1eb3a0fa0a7298a50b6ab96d69df3e11546f47ffd5d4ec6e1ee846f76b7a0a66bc74de92687e8856e51d2d3e72e3c409147199e4baf03cde1dcfef085539bb77cbfc85a6afa98dfda7adfcb4f08fb33b4fcc3c5d3495269cce54c76cc11c5ecfd982bb4cb57a79896784b4b0dea364b9f11cb932cd5cae138f3a3df8322ebe23594b629f98705667ceb1c8dc1c8f420cac756e81f154bee92218d77f10ae73f0ad4931cfc96a9caeeb6e1a0b82bfba9b5de8325d9978ce828b0f9f2ea6270f7d57b51a413dc3fbffa8319ac7537490aae53c29c83a8b9a5b9c2f71fac5f444b45c96b79b0e187a37da3212df146475edb2726e9f4a141c650874b54c351a547760e64bb31a944f13b11eb8b389b8c7e4f43abe753de83f71a547a5bc0d42fc902ecdc5cb5c2d374a79cb92fbf210f90749cad85bb2b80d8a327f2d85da4e5a99c2dfd4b4a4bbd96aed68cad1f35df43cdccc0108c997cdd233ce8b0d5585c96d46f29c2c1c2312efc90b612b2e58a2395faf95a9edcc5d6babf5860a95f71df73177466ab0446fca98f9e2ea5bf95fab953ab409e57d4df859ea57dfe8509225b98e1491551616cb519a65d2fc996496f15bce1b8e99d4de961667d6381820c5a675c622619a2c7c60123c8fb688e89f8bb4509cfcfe6e1c8e8fcb90f17d6f076ac3cef9a42bddf9f77c1105cb2c58e5e6d2bd6ff9142d4ca59c6dd99d7995042b5c4bbe79fb9b294e7aa84bc2681dc4fcd8cdd0bcec548abd3f7e419ea3242a181ccaf3a1892f4c0cb29dde1ede85d7bb6357db809e3693facc7e12c4ee23af74cff962af56e7f851447b4929721e9880537f98dafa81cd2157b2d372f65b78f4e540141acd99e7fa7366750b9fbb340c2098b633ee58a0dd65ea9bae0f540618027d08438dce592acef33c2d0b225264f5f1ae793054dd77b768bc4a16277769d90b771d7e4fe2e757f56ff34d5c44657a7bda2935ca4e3969f8945c929814e4e43c2cb6ef9c66415ee6681724807627e99e4d68c80ea1f57b7b18ff85474f859164e5240471f94eb2c802bafd0b82bbb70e39b2db60bad65249538d91fb7049f6e535000a357b638214846e6bf46d0e2b78f0ee8c11125474f8f766d28c93cd1cf28929d97914be1dae4861f93947235a4fc2840c226165024b3dc17a9c0bf254fe74d86244291caff494ec1f4a68d01cb823111c0775382d01b25478030a512bc7b6861c59e880d7af5ebde16791910dc8cadd4946fb4b0772d1efded4a647573486dd99a855eed15cc6258139546e916cff9eb4a1cb3b1c905e863470851ab7e33f20b58a40f37aa8fd71d2128416bc9e8a3895e836b198ddb535a515043799f5cf269a64780991903c362161193c849cec3b7f123cb39d89465f9b4caf0260b4cf0c3ae762b9b171ef35d26b8fed4080af93de6df0cb3254aa86db6ee00a76bdee376390925e158e83a00caa7ee002978a3be2b61f039f6b09c4cfa1a860e2472c8d4f92e9ea5d2ef9ca7fe3de14f90298ec30846f93de10b1529f488f436e87bc28f5be190e2d1dbd6e84d60232e8369891782fa0cc196cdc3a071a726b2c30c0a4b50f48d2045410285edb380da97419eba0c396b15e75989b98ede77510296bc65b573ef22d67f85e078f81971910e400a406a24ba3e3dd0c3d49faef4f39e9ca8cb70b2ea06b897ae9564e86d8c1262e21f0f099b98567543a8fdd6e5fc38a97d1540f2360fb67f20d1b7a17b246b43414e9e8e46c449b5ecfd266b9e70d2f7097d11e3fb9aed23993a7e64799bc3110ad6b33e6e7ee250e1abb64382c4007d226615837e20652a52d6cec140db88736c3988c874122f330c081d867e6823d0e0f03235eb8153f0a45361e19eb5591b989d9601e0646b62805cd5f4a23cd58d694e746a8734e6e409003901c15df251d0f7e866cc65dde32ce83649b5b62225a0a1ebc5ce4da500725752dd2c6afb45ac2a6470817e100ce3636c13f8b0cda48c2b052d866c910af07e8c842b2d8640116e3a91194d9c9b192191edf3ff3a10b6da61fb0e91616da90a17f6e84125df42b2aa5e4337feb282eabb9ec4a71c9c6ceab2e295c3722672c0c8eca4b670a51511cf26e5136faa7c96da36394c601b65267691c7833a534d42f089993e9445cb8f0e8791904410ee03401d1350d476e3df2917b6f850a47ed27c413f7d336744cc039db888c86e4db4fa1d26736227d633c7f83a89bc15d66f5b87543730c45a6eb8d4dea9b85200e48cc2caec28734ed01319b48dcc56824ade7a80b17491b32e8a2d90ae5c93fc6a5ce864cc7d2a7fab24ac6c2e4501cfa4e6972aa6b4437983d2b2fcb0bcce1b5179b92739cee7b210169d53ff361caee7b38792d2a3083b9efef481c8c5854eae1f1fd331fa62c2a0d191312152155102e3ae673d8b530a1998670c06e84cd580c3c499d7d0ea2e1a590f5a64f4cfe64be7d09c861c99c95337d44d2c606e24f56ee6411f94ae0439545ab58fd1148253dd7e6d154a5b1193c22852cd0a1491f43db84a44eccc53435d1c3f32e29200f4b081d92820d2f897cda9ca9c921967507853b2c19b4cec733bc047e4a36b7249bc5419e4f4f0db283970eaa0d745882d7a26d7252c7d52d98a8f861652634a00f51202d0b528c4132ef82302c2b872d267a44e6c62f1d9700775872c893372109fc4c4a43767a4ee9fdb8a5e3a9bf1f96a455644d48c26e28913a8ee7a1efccea714a658a8138885bb4869e298ad3b69a93a6da7298dbdec44e084642a03a566ac682e15b20cd02960614ca9728d730dc06536dfbe18962557f98b622abc89880a84421c9c291be10de0f4e1093eae7490bc99e88f18bc87df8952c462a21bbb1f19d57bf4e593ef6348c5f3cc4121e4ff7e9260bb1e7e243852caa2e8c7abb27ea29847182b74280383d04d99214327172acbe72d8a23644491837c11b434998d60385722928349ae5c38dcedf90f09a56fcd8e54b1293c392afd72406aaf5967b17340631c335dd401be7f022d5cf86692f48c36c9682f8340f4626abaee0472508d4012a308b8727a3d3648d282a559af93ba29f45106d646158396cb3a47731ac2e0dc79d2e05ba22ecf25ab0bf5429c6b78003264a89d669252ed0b0b98462d09cb57e3f3cb161c91b9de83cb5983f98a2d1ca2c603071785e9d21f303f4270956e6d7d370b29091f8a620abeb2cb8f8f0e9e2e979f7ff3261a83eb3b357ffd64b320066b07c1280d6a70e8408e24d3742c411a3bd21d553d1bb18edb7428ff2832b1303236862736f68ef3c7d4897ddeb8dab32e7d2f7321c94c2936cdfff2c5d90eb28cb8bcba008be04b970642f1bdd93a22d23a727bb0fd0cc95d746abe0fde9e24bb9e1045f5a53cdcb421b7b2b2057e8a1f515eaa50580f72484ff0abd0910508f0290bad7c7b9a4b3f283ac8ff29b02757bff157b687f073b428ef0427f5b8793d0cbf65708b7e89f8226bfaec209cd7dfd5132f570416550c6da4ff141416b83c8a4ad0d85770c5c2b083d033050d7aa1b0a50f074fa97c0c9c4d2781cc2fb2361040204d4b70084f79a81857b85ae6130a87f18523908b0281e340c1050321010161f0ad6bba243ed3e32a8dc24c27235a122a07204604a29681020a0641c20ac4259324918449dc97c0455a72c0130d20dfbd21ee99005c3bb662175271ea51a06c3a75e9f1399bc32083efd6d58a5042049c1411d8c0c43ddb3496758ca73980552681913a40d948603539101b22098cf1253828150b2014cf20b71000494100fc26a1a689871a630cc4cc855683c084e45acbebe6b39e1a139663e4be658e6c5873a63deda409d319f259d3110fa9d69589238b86a30a61626db16df722480aa01196c45ca04309a83526e51ca5626036573842806c882aa07c642eb0f48c76457c0ab86666cc2b38dd5e63c0aad1a9ba199cf366d3f364787d506558da90d6d3a20b5db41a38dde100d5d132c02e14d2a3a4a015a353ea181fec86a1f3b3aa21a4a3512d8658f8e80790d858e8181538d8201b51887c4df83c06a8f47d30fc4bc998187517f96f65c43a83bab5e5e805d551f651d55df95dd54f1fb502fd5374927d567bc0fb924a3d2ab29b1adbb49f0a881f622bfda147aaa3dff422ff517a807f8960332685b37429025db029098b02d182541db3df143ba84896abe4a086b00943dddac4ac3faea5bf95f69870290a45f014ed9fd6792c9166eebaba4c30600ef29ff9e2fa2609905ab1ce8a9f515eaa90560e4d6bf8c9e49019fb824801a4efe1a567d06d233df34adb6dd99dbdcf52b84c7ca8f9f3588ea2458039af58d1d0a1158cdd1484f8ccc7d1878d7d404013190e2a51318d405df68d68c905d7db59a0116e1b62962be9db5695293cbe7f869e116c9c6c0a57448acdb2d2db8393a083b1ee73a5ce0a050e29bbbbd9a66e1e66e2852850990928b670d7225d95e482c486f0505aba897027b9c3e2c9a8a650476156bcc86f25d07a2e2d8cfbe551bb3e16c9b009b86313942da7885fa0661bbd0e19033b09607cc91e7ce02f61e52830b0c38461177575ad102df780ecb8efd98760f61400eb010dd10dd85b08b6f5111699703fb1677a969bb45a034523db001977814be9bd9ef9b25600006f47815dee8759aa29b384eaf4e78c8a0ece353fe22cb4a06ea7b5149dce9dbe60a5fb833f9f87242a0bb594c7db2028ae6c1c40185f72d1358ecd216874e2c921f966c3bd5e7c81ebc1bf9188c2d40b815ce18a44167ac4102cd2ae668848d39488d266f64d0dd2d22293f54d1655e98c160d7e387ac6420431b4c1152387058b634b4c98450e48cb24d47cc196819c1258298d00be008af68223fb2086122bb938b2cd043d2580cece0d0c803321c161653b94b6bbb06e0bbd33412ceea4433fa61898ee615c1bb919461d8c250278bdbc59692ac51672c42c2952b2669041fdb480f1cd18a8b10dea607264141ad229fb0d854ab33774d29d20d7ce4d668899eb8416211fa46c53a366c57e6a513601c5c6d3cb810745cb5930613bb918886482b48c7da7aa551901045cc782d239ac1df56ba4882fb49c542edb6dd2eb211b010084f571890ea469d29742440bfe29546b8bdfddd20663b8a40be0d46e15940fbfecf2399323e62544bda78a2662492003e71c06d1f397cd7ac915a86ea571a9e18a37262a04d3a3aa90fc29e669970d7f5d88ac2728bf89196bea20ae0d388523cf0361dc9c74027ab561a3ab9cddb86f168f30af176553b69a89c0d8975e03842621bc62389c2d3afaa9df44997138942248506c9601baf344911a06118264fcd9c98c61a946a7671d0fd304a66c46a3d7ef3c41cae20bc369b9042f27d304ce6fb357c98e7c844ae7eb9927948bdf32e99263e300498257f2ce8c424b8dcb68253ea1addddb10b0f09317ac5e8c438a83ab4826daa82d2dd310d8b9c40e13c324c2866ace0165afcb83b56418f440564d8834f0f4c826aef6a714b55b4b76bb66171dc1ad01e1909958a55b050555db63be649ded60af8148f649d18c6563655304a5604b53b0671cf16053c9277894e0c6917e254b0445eb5d3d7514678632c3041fa64d80f1bea0292baac002b4e76409f1aa5e0f440a07cb08e2d7328e396ac14a2b3bc70efae1b7a25efa9ad4864caf349089414f07325affdd2bb260e7ec36d431a53560ea64c5277ce91b0f6dbf2aa11fc6cdceaad8fb41c9ae4f18f56f934575794ca96efc4849797f2d26605503da2459b5bdcfa08d8242d35a57c23770997a5f2e08d96a3e0254ff524d9033be412a3553ec965e10c4cba50ce478707680da0ae6503f6786bbf14f7c93203b1416bd5383bf547c530be400ac01eac868a8f2b77e884e1eb540115f590448361b53f84a81468cc68018a7ec885ab502073aa79fda93fe6a1ae3ea1820bf085a7aa34438b022e9dce76ecd28a00ad2b4e204f4e75b58964bf3126fd9c2b1200d0cc83f826567fd9cbc92b2b54948deb74f8d5a77767bb6c23bbbfe95f459a054b324f1724cecb1fdf9ddd6d68d315d9fe7149f26859377f47d125645b1aa3c65741dc24cf6995febf3d940aa2fa5abdd02345b0088ae09c9a7acf41586ca3c5f23c4a96a7279f837853da9eab2f6471937cda14eb4d414925ab2ff1778607650901a4f77767fc78df7d5a977fe4eea3a7238ce8e8c9a7e46213c58b7ac8d741ccf9516518caca047f10fafb6ef60afaff64f9bd46f491df8d6478f67cab8b293c90d53aa6b8f24fc97df0422c46f698930f641984dfe9ef2fd18264521cca0968f1fbdde53ecdd10e41d3f8dffe85caeb62f5eddffe3f30f49cee05f10400', '6.4.4');
