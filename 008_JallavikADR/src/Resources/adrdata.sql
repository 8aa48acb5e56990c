-- The data database of ADR (Resources/adrdata.sqlite): the tables that the adrdata TableAdapters of
-- JallavikADRDatasets read and write, with their columns; the ONU table's columns stand in the order of the
-- ONU grid (enONUColIndex). The tables are empty: the first commit holds no ONU data. ADR's start creates the
-- file from this script when it is missing.
CREATE TABLE IF NOT EXISTS [adrCERONU] (
    [IDP_CERID] INTEGER,
    [ONU] TEXT,
    [StatoFisico] TEXT,
    [IDP_Pericolo] INTEGER
);
CREATE TABLE IF NOT EXISTS [adrCisterneADRCodice] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrCisterneADRDisposizioniSpeciali] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrCisterneDisposizioniSpeciali] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrCisterneIstruzioni] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrClasse] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrCodiceClassificazione] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrCodiceRestrizioneGalleria] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrCompatibilita] (
    [ID] INTEGER,
    [CI] TEXT,
    [Divieto] INTEGER
);
CREATE TABLE IF NOT EXISTS [adrDisposizioniSpecialiCaricoScarico] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrDisposizioniSpecialiColli] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrDisposizioniSpecialiEsercizio] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrDisposizioniSpecialiRinfusa] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrDisposizioniSpeciali] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrImballaggioDisposizioniInComune] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrImballaggioDisposizioniSpeciali] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrImballaggioIstruzioni] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrKemler] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrPericolo] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrQTAEsenti] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrQTALimitate] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrVeicoliTrasportoInCisterna] (
    [ID] INTEGER,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE TABLE IF NOT EXISTS [adrVersione] (
    [ID] INTEGER,
    [dtCreazione] DATETIME,
    [CI] TEXT,
    [DS] TEXT,
    [Description] TEXT,
    [ADR] TEXT
);
CREATE TABLE IF NOT EXISTS [CALVIVAN] (
    [ID] INTEGER,
    [CALVIVAN] TEXT,
    [Classe] TEXT,
    [SottoClasse] TEXT,
    [Rifiuto] TEXT,
    [StatoFisico] TEXT,
    [ClassEN] TEXT,
    [SubClass] TEXT,
    [Waste] TEXT
);
CREATE TABLE IF NOT EXISTS [Etichetta] (
    [ID] INTEGER,
    [CI] TEXT,
    [Nome] TEXT,
    [DS] TEXT,
    [Description] TEXT
);
CREATE VIRTUAL TABLE IF NOT EXISTS [ONUfts] USING fts4([ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2], [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni], [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali], [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria], [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico], [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione]);
CREATE TABLE IF NOT EXISTS [ONU] (
    [Divieto] INTEGER,
    [ONU] TEXT,
    [ONUDS] TEXT,
    [Classe] TEXT,
    [CodiceClassificazione] TEXT,
    [GI] TEXT,
    [Etichetta1] TEXT,
    [Etichetta2] TEXT,
    [Etichetta3] TEXT,
    [Etichetta4] TEXT,
    [DisposizioniSpeciali] TEXT,
    [QTALimitate] TEXT,
    [QTAEsenti] TEXT,
    [ImballaggioIstruzioni] TEXT,
    [ImballaggioDisposizioniSpeciali] TEXT,
    [ImballaggioDisposizioniInComune] TEXT,
    [CisterneIstruzioni] TEXT,
    [CisterneDisposizioniSpeciali] TEXT,
    [CisterneADRCodice] TEXT,
    [CisterneADRDisposizioniSpeciali] TEXT,
    [VeicoliTrasportoInCisterna] TEXT,
    [CT] INTEGER,
    [QTAMax] TEXT,
    [CodiceRestrizioneGalleria] TEXT,
    [DisposizioniSpecialiColli] TEXT,
    [DisposizioniSpecialiRinfusa] TEXT,
    [DisposizioniSpecialiCaricoScarico] TEXT,
    [DisposizioniSpecialiEsercizio] TEXT,
    [Kemler] TEXT,
    [ID] INTEGER,
    [MOV] TEXT,
    [Coefficiente] TEXT,
    [Description] TEXT,
    [IDRevisione] INTEGER
);
CREATE TABLE IF NOT EXISTS [Safety] (
    [ID] INTEGER,
    [IndiceKS] NUMERIC,
    [Area1] INTEGER,
    [Area2] INTEGER,
    [Area3] INTEGER,
    [Area4] INTEGER,
    [Area5] INTEGER,
    [IDRevisione] INTEGER
);
CREATE TABLE IF NOT EXISTS [Security] (
    [ID] INTEGER,
    [flCisterna] BOOLEAN,
    [Valore1] TEXT,
    [flColli] BOOLEAN,
    [Valore2] TEXT,
    [flRinfusa] BOOLEAN,
    [Valore3] TEXT,
    [IDRevisione] INTEGER
);
