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
    PRIMARY KEY ([GUIDP_Entita])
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
    PRIMARY KEY ([GUIDP_Entita])
);
CREATE TABLE IF NOT EXISTS [relDipendenteTipoMansione] (
    [GUIDP_Entita] uniqueidentifier NOT NULL,
    [GUIDP_TipoMansione] uniqueidentifier NOT NULL,
    [Entita_GUID] uniqueidentifier,
    PRIMARY KEY ([GUIDP_Entita])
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
    PRIMARY KEY ([GUIDP_Entita])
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
-- The version of the database (the first one, 2019.10, that the model's migrations record), for the product whose
-- code the connection test reads: clConnectionManager counts the fraVersione rows whose Prodotto begins with the
-- first three letters of ADRApp.ProductInternalCode (MANFUL), and takes a main database without them for none.
INSERT INTO [fraVersione] ([ID], [Primario], [Secondario], [Revisione], [Prodotto], [CI], [DS], [dtCreazione])
VALUES (1, 2019, 10, 0, 'MANFUL', 'Versione 2019.10', 'Prima versione', '2019-10-10 00:00:00');
