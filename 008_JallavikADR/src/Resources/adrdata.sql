-- The data database of ADR (Resources/adrdata.sqlite): the tables that the adrdata TableAdapters of
-- JallavikADRDatasets read and write, with their columns; the ONU table's columns stand in the order of the
-- ONU grid (enONUColIndex). The rows at the end are a handful of entries of
-- the public ADR list (Table A of ADR 2023, chapter 3.2), with the rows of the look-up tables that they name.
-- ADR's start creates the file from this script when it is missing.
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

-- A handful of entries of Table A of ADR 2023. Columns: (6) DisposizioniSpeciali, (7a) QTALimitate, (7b) QTAEsenti,
-- (8) ImballaggioIstruzioni, (9a) ImballaggioDisposizioniSpeciali, (9b) ImballaggioDisposizioniInComune,
-- (10) CisterneIstruzioni, (11) CisterneDisposizioniSpeciali, (12) CisterneADRCodice, (13) CisterneADRDisposizioniSpeciali,
-- (14) VeicoliTrasportoInCisterna, (15) CT and CodiceRestrizioneGalleria, (16) to (19) DisposizioniSpecialiColli,
-- DisposizioniSpecialiRinfusa, DisposizioniSpecialiCaricoScarico, DisposizioniSpecialiEsercizio, (20) Kemler.
-- Coefficiente and QTAMax are the multiplier and the maximum quantity of the transport category (ADR 1.1.3.6);
-- Divieto 1 is an entry carried under ADR, with no warning of its own.
INSERT INTO [ONU] ([ID], [ONU], [ONUDS], [Description], [Classe], [CodiceClassificazione], [GI], [Etichetta1], [Etichetta2],
    [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni], [ImballaggioDisposizioniSpeciali],
    [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali], [CisterneADRCodice],
    [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria],
    [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico],
    [DisposizioniSpecialiEsercizio], [Kemler], [Coefficiente], [QTAMax], [Divieto], [IDRevisione]) VALUES
(1, '1005', 'AMMONIACA ANIDRA', 'AMMONIA, ANHYDROUS', '2', '2TC', NULL, '2.3', '8',
    '23 379', '0', 'E0', 'P200', NULL, 'MP9', '(M) T50', NULL, 'PxBH(M)', 'TA4 TT8 TT9', 'AT', 1, '(C/D)',
    NULL, NULL, 'CV9 CV10 CV36', 'S14', '268', '50', '20', 1, 1),
(2, '1202', 'GASOLIO o CARBURANTE DIESEL o OLIO DA RISCALDAMENTO LEGGERO (punto di infiammabilità non superiore a 60 °C)',
    'GAS OIL or DIESEL FUEL or HEATING OIL, LIGHT (flash-point not more than 60 °C)', '3', 'F1', 'III', '3', NULL,
    '640K 664', '5 L', 'E1', 'P001 IBC03 LP01 R001', NULL, 'MP19', 'T2', 'TP1', 'LGBF', NULL, 'FL', 3, '(D/E)',
    'V12', NULL, NULL, 'S2', '30', '1', '1000', 1, 1),
(3, '1203', 'BENZINA', 'MOTOR SPIRIT or GASOLINE or PETROL', '3', 'F1', 'II', '3', NULL,
    '243 534 664', '1 L', 'E2', 'P001 IBC02 R001', 'BB2', 'MP19', 'T4', 'TP1', 'LGBF', 'TU9', 'FL', 2, '(D/E)',
    NULL, NULL, NULL, 'S2 S20', '33', '3', '333', 1, 1),
(4, '1830', 'ACIDO SOLFORICO contenente più del 51% di acido', 'SULPHURIC ACID with more than 51% acid', '8', 'C1', 'II', '8', NULL,
    NULL, '1 L', 'E2', 'P001 IBC02', NULL, 'MP15', 'T8', 'TP2', 'L4BN', NULL, 'AT', 2, '(E)',
    NULL, NULL, NULL, NULL, '80', '3', '333', 1, 1),
(5, '1965', 'IDROCARBURI GASSOSI IN MISCELA LIQUEFATTA, N.A.S. (miscela A, A01, A02, A0, A1, B1, B2, B o C)',
    'HYDROCARBON GAS MIXTURE, LIQUEFIED, N.O.S. (mixture A, A01, A02, A0, A1, B1, B2, B or C)', '2', '2F', NULL, '2.1', NULL,
    '274 392 583 652 662 674', '0', 'E0', 'P200', NULL, 'MP9', '(M) T50', NULL, 'PxBN(M)', 'TA4 TT9', 'FL', 2, '(B/D)',
    NULL, NULL, 'CV9 CV10 CV36', 'S2 S20', '23', '3', '333', 1, 1);
-- The full-text copy of the list, column for column
INSERT INTO [ONUfts] ([ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2],
    [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni],
    [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali],
    [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria],
    [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico],
    [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione])
SELECT [ID], [ONU], [ONUDS], [Classe], [CodiceClassificazione], [GI], [Kemler], [Etichetta1], [Etichetta2],
    [Etichetta3], [Etichetta4], [DisposizioniSpeciali], [QTALimitate], [QTAEsenti], [ImballaggioIstruzioni],
    [ImballaggioDisposizioniSpeciali], [ImballaggioDisposizioniInComune], [CisterneIstruzioni], [CisterneDisposizioniSpeciali],
    [CisterneADRCodice], [CisterneADRDisposizioniSpeciali], [VeicoliTrasportoInCisterna], [CT], [CodiceRestrizioneGalleria],
    [DisposizioniSpecialiColli], [DisposizioniSpecialiRinfusa], [DisposizioniSpecialiCaricoScarico],
    [DisposizioniSpecialiEsercizio], [Coefficiente], [QTAMax], [Divieto], [Description], [IDRevisione] FROM [ONU] ORDER BY [ID];
-- The look-up tables of the codes the entries name: DS in Italian, Description in English
INSERT INTO [adrClasse] ([ID], [CI], [DS], [Description]) VALUES
(1, '2', 'Gas', 'Gases'),
(2, '3', 'Liquidi infiammabili', 'Flammable liquids'),
(3, '8', 'Materie corrosive', 'Corrosive substances');
INSERT INTO [adrCodiceClassificazione] ([ID], [CI], [DS], [Description]) VALUES
(1, '2F', 'Gas liquefatto, infiammabile', 'Liquefied gas, flammable'),
(2, '2TC', 'Gas liquefatto, tossico, corrosivo', 'Liquefied gas, toxic, corrosive'),
(3, 'F1', 'Liquidi infiammabili con punto di infiammabilità non superiore a 60 °C', 'Flammable liquids having a flash-point of or below 60 °C'),
(4, 'C1', 'Materie corrosive acide inorganiche, liquide', 'Acid inorganic corrosive substances, liquid');
INSERT INTO [Etichetta] ([ID], [CI], [Nome], [DS], [Description]) VALUES
(1, '2.1', '2.1', 'Gas infiammabili', 'Flammable gases'),
(2, '2.3', '2.3', 'Gas tossici', 'Toxic gases'),
(3, '3', '3', 'Liquidi infiammabili', 'Flammable liquids'),
(4, '8', '8', 'Materie corrosive', 'Corrosive substances');
INSERT INTO [adrKemler] ([ID], [CI], [DS], [Description]) VALUES
(1, '23', 'Gas infiammabile', 'Flammable gas'),
(2, '268', 'Gas tossico, corrosivo', 'Toxic gas, corrosive'),
(3, '30', 'Materia liquida infiammabile (punto di infiammabilità da 23 °C a 60 °C, valori limite compresi)', 'Flammable liquid (flash-point between 23 °C and 60 °C, inclusive)'),
(4, '33', 'Materia liquida molto infiammabile (punto di infiammabilità inferiore a 23 °C)', 'Highly flammable liquid (flash-point below 23 °C)'),
(5, '80', 'Materia corrosiva o che presenta un grado minore di corrosività', 'Corrosive or slightly corrosive substance');
INSERT INTO [adrCodiceRestrizioneGalleria] ([ID], [CI], [DS], [Description]) VALUES
(1, '(B/D)', 'In cisterna: passaggio vietato nelle gallerie di categoria B, C, D ed E; altri trasporti: passaggio vietato nelle gallerie di categoria D ed E', 'Tank carriage: passage forbidden through tunnels of categories B, C, D and E; other carriage: passage forbidden through tunnels of categories D and E'),
(2, '(C/D)', 'In cisterna: passaggio vietato nelle gallerie di categoria C, D ed E; altri trasporti: passaggio vietato nelle gallerie di categoria D ed E', 'Tank carriage: passage forbidden through tunnels of categories C, D and E; other carriage: passage forbidden through tunnels of categories D and E'),
(3, '(D/E)', 'Alla rinfusa o in cisterna: passaggio vietato nelle gallerie di categoria D ed E; altri trasporti: passaggio vietato nelle gallerie di categoria E', 'Bulk or tank carriage: passage forbidden through tunnels of categories D and E; other carriage: passage forbidden through tunnels of category E'),
(4, '(E)', 'Passaggio vietato nelle gallerie di categoria E', 'Passage forbidden through tunnels of category E');
INSERT INTO [adrQTALimitate] ([ID], [CI], [DS], [Description]) VALUES
(1, '0', 'Trasporto in quantità limitate non ammesso', 'Not permitted in limited quantities'),
(2, '1 L', 'Quantità massima per imballaggio interno: 1 litro', 'Maximum quantity per inner packaging: 1 litre'),
(3, '5 L', 'Quantità massima per imballaggio interno: 5 litri', 'Maximum quantity per inner packaging: 5 litres');
INSERT INTO [adrQTAEsenti] ([ID], [CI], [DS], [Description]) VALUES
(1, 'E0', 'Trasporto in quantità esenti non ammesso', 'Not permitted as excepted quantity'),
(2, 'E1', 'Per imballaggio interno 30 g o 30 ml, per imballaggio esterno 1000 g o 1000 ml', '30 g or 30 ml per inner packaging, 1000 g or 1000 ml per outer packaging'),
(3, 'E2', 'Per imballaggio interno 30 g o 30 ml, per imballaggio esterno 500 g o 500 ml', '30 g or 30 ml per inner packaging, 500 g or 500 ml per outer packaging');
-- The hazard properties of waste (HP1 to HP15) that the waste classification lists, and a handful of entries of the
-- public European list of waste (CALVIVAN codes: chapter, sub-chapter, six-digit code) that it searches
INSERT INTO [adrPericolo] ([ID], [CI], [DS], [Description]) VALUES
(1, 'HP1', 'Esplosivo', 'Explosive'),
(2, 'HP2', 'Comburente', 'Oxidising'),
(3, 'HP3', 'Infiammabile', 'Flammable'),
(4, 'HP4', 'Irritante', 'Irritant'),
(5, 'HP5', 'Tossicità specifica per organi bersaglio', 'Specific target organ toxicity'),
(6, 'HP6', 'Tossicità acuta', 'Acute toxicity'),
(7, 'HP7', 'Cancerogeno', 'Carcinogenic'),
(8, 'HP8', 'Corrosivo', 'Corrosive'),
(9, 'HP9', 'Infettivo', 'Infectious'),
(10, 'HP10', 'Tossico per la riproduzione', 'Toxic for reproduction'),
(11, 'HP11', 'Mutageno', 'Mutagenic'),
(12, 'HP12', 'Liberazione di gas a tossicità acuta', 'Release of an acute toxic gas'),
(13, 'HP13', 'Sensibilizzante', 'Sensitising'),
(14, 'HP14', 'Ecotossico', 'Ecotoxic'),
(15, 'HP15', 'Rifiuto che può manifestare in seguito una delle caratteristiche di pericolo', 'Waste capable of exhibiting a hazardous property later');
INSERT INTO [CALVIVAN] ([ID], [CALVIVAN], [Classe], [SottoClasse], [Rifiuto], [StatoFisico], [ClassEN], [SubClass], [Waste]) VALUES
(1, '060101', '06', '0601', 'acido solforico ed acido solforoso', 'Liquido', '06', '0601', 'sulphuric acid and sulphurous acid'),
(2, '130205', '13', '1302', 'scarti di olio minerale per motori, ingranaggi e lubrificazione, non clorurati', 'Liquido', '13', '1302', 'mineral-based non-chlorinated engine, gear and lubricating oils'),
(3, '130702', '13', '1307', 'benzina', 'Liquido', '13', '1307', 'petrol'),
(4, '150110', '15', '1501', 'imballaggi contenenti residui di sostanze pericolose o contaminati da tali sostanze', 'Solido', '15', '1501', 'packaging containing residues of or contaminated by hazardous substances'),
(5, '160601', '16', '1606', 'batterie al piombo', 'Solido', '16', '1606', 'lead batteries');
-- The mixed loading of the entries' danger labels (ADR 7.5.2.1), label of the material added - label of one already
-- loaded: these labels go together (Divieto 0), as the exemption calculation checks when it adds a row
INSERT INTO [adrCompatibilita] ([ID], [CI], [Divieto]) VALUES
(1, '2.1-2.1', 0),
(2, '2.1-2.3', 0),
(3, '2.1-3', 0),
(4, '2.1-8', 0),
(5, '2.3-2.1', 0),
(6, '2.3-2.3', 0),
(7, '2.3-3', 0),
(8, '2.3-8', 0),
(9, '3-2.1', 0),
(10, '3-2.3', 0),
(11, '3-3', 0),
(12, '3-8', 0),
(13, '8-2.1', 0),
(14, '8-2.3', 0),
(15, '8-3', 0),
(16, '8-8', 0);
-- The edition of the list, which proConnectGetADRDetails reads: ADR the caption, CI the program's own internal code
INSERT INTO [adrVersione] ([ID], [dtCreazione], [CI], [DS], [Description], [ADR]) VALUES
(1, '2023-01-01 00:00:00', '001CC', 'Estratto della tabella A dell''ADR 2023', 'Extract of Table A of ADR 2023', 'ADR 2023');
