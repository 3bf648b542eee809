-- Sample data of the PM database: the content of the stand-in database, so that a person can log
-- in to the program of the shift leader and go through its screens. Load it after db/PM.sql.
-- Login: shift leader "Rossi Mario", password capoturno (permessi.password is its MD5 hex).

INSERT INTO dbo.setup (id, coefficiente) VALUES (1, 80)
GO
INSERT INTO dbo.turno (id, nome, attivo, visibile_capiturno, visibile_capiturno_assenze_indennita, rettifica_dati) VALUES
    (1, N'PRIMO TURNO', 1, 1, 1, 0),
    (2, N'SECONDO TURNO', 1, 1, 1, 0)
GO
INSERT INTO dbo.operaio (matricola, cognome, nome, nota, capoturno, turno, attivo, visibile_capiturno) VALUES
    (N'1001', N'Rossi', N'Mario', N'', 1, 1, 1, 1),
    (N'1002', N'Bianchi', N'Luca', N'', 0, 1, 1, 1),
    (N'1003', N'Verdi', N'Giuseppe', N'', 0, 1, 1, 1),
    (N'1004', N'Ferrari', N'Andrea', N'', 0, 1, 1, 1),
    (N'1005', N'Colombo', N'Paolo', N'', 0, 1, 1, 1),
    (N'1006', N'Ricci', N'Marco', N'', 0, 2, 1, 1),
    (N'1007', N'Marino', N'Stefano', N'', 0, 2, 1, 1),
    (N'1008', N'Greco', N'Davide', N'', 0, 2, 1, 1),
    (N'1009', N'Bruno', N'Francesco', N'', 0, 0, 1, 1)
GO
INSERT INTO dbo.permessi (id, utente, password, inserimento, reportistica, gestioneElenchi, adminInserimento, admin, capoturno) VALUES
    (1, N'Rossi Mario', N'd30e3ad96c4c4b2c736137da5446dd3a', 1, 0, 0, 0, 0, N'1001')
GO
INSERT INTO dbo.stato_presenza (id_stato, descrizione, attivo, posizione, description, carica_capoturno, carica_operaio, presente, manutenzione, sostituzione_capoturno) VALUES
    (0, N'PRESENTE PRODUZIONE', 1, 1, N'PRESENT - PRODUCTION', 0, 1, 1, 0, 0),
    (1, N'PRESENTE MANUTENZIONE', 1, 2, N'PRESENT - MAINTENANCE', 0, 0, 1, 1, 0),
    (2, N'SOSTITUZIONE CAPOTURNO', 1, 3, N'SHIFT LEADER SUBSTITUTE', 1, 1, 1, 0, 1),
    (3, N'FERIE', 1, 4, N'HOLIDAY', 0, 0, 0, 0, 0),
    (4, N'MALATTIA', 1, 5, N'SICKNESS', 0, 0, 0, 0, 0),
    (5, N'PERMESSO', 1, 6, N'LEAVE', 0, 0, 0, 0, 0)
GO
INSERT INTO dbo.cdc (id, cdc, descrizione) VALUES
    (1, N'C100', N'Coltivazione'),
    (2, N'C200', N'Ripiena'),
    (3, N'C300', N'Preparazione'),
    (4, N'C400', N'Manutenzione')
GO
INSERT INTO dbo.subledger (id, subledger, descrizione, attivo) VALUES
    (1, N'S01', N'Zona nord', 1),
    (2, N'S02', N'Zona sud', 1),
    (3, N'S03', N'Generale', 1),
    (4, N'S04', N'Estensione sud', 1),
    (5, N'S05', N'Estensione nord', 1)
GO
-- Level 2 is the south extension (the production and staff statistics count it apart).
INSERT INTO dbo.livelli (id, descrizione, cdc, attivo, posizione) VALUES
    (1, N'Livello principale', N'L1', 1, 1),
    (2, N'Estensione sud', N'L2', 1, 2)
GO
INSERT INTO dbo.cantiere (id, nome, zona, livello, rampa, subledger, attivo, posizione) VALUES
    (1, N'Cantiere Nord 1', 0, 1, 0, 1, 1, 1),
    (2, N'Cantiere Sud 1', 1, 1, 0, 2, 1, 2),
    (3, N'Cantiere Generale', 2, 1, 0, 3, 1, 3),
    (4, N'Cantiere Est Sud 1', 3, 2, 0, 4, 1, 4),
    (5, N'Cantiere Est Nord 1', 4, 1, 0, 5, 1, 5)
GO
-- One work per zone (tens digit: zona + 1) and work type (units: 1 production, 2 backfill,
-- 3 ramp excavation, 4 maintenance, 5 battuti, 6 exploration).
INSERT INTO dbo.lavoro (id, descrizione, cdc, zona, preparazione, coltivazione, ripiena, battuti, rampe, esplorazione, manutenzione, officina, attivo, posizione, cemento, fluidificante, db, description, riservato) VALUES
    (11, N'Coltivazione Nord', 1, 0, 0, 1, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 85, N'Production North', 0),
    (12, N'Ripiena Nord', 2, 0, 0, 0, 1, 0, 0, 0, 0, 0, 1, 2, 250, 2.5, 80, N'Backfill North', 0),
    (13, N'Scavo rampe Nord', 3, 0, 1, 0, 0, 0, 1, 0, 0, 0, 1, 3, 0, 0, 90, N'Ramp excavation North', 0),
    (14, N'Manutenzione Nord', 4, 0, 0, 0, 0, 0, 0, 0, 1, 0, 1, 4, 0, 0, 75, N'Maintenance North', 0),
    (15, N'Battuti Nord', 2, 0, 0, 0, 0, 1, 0, 0, 0, 0, 1, 5, 200, 2, 80, N'Battuti North', 0),
    (16, N'Esplorazione Nord', 3, 0, 1, 0, 0, 0, 0, 1, 0, 0, 1, 6, 0, 0, 90, N'Exploration North', 0),
    (21, N'Coltivazione Sud', 1, 1, 0, 1, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 85, N'Production South', 0),
    (22, N'Ripiena Sud', 2, 1, 0, 0, 1, 0, 0, 0, 0, 0, 1, 2, 250, 2.5, 80, N'Backfill South', 0),
    (23, N'Scavo rampe Sud', 3, 1, 1, 0, 0, 0, 1, 0, 0, 0, 1, 3, 0, 0, 90, N'Ramp excavation South', 0),
    (24, N'Manutenzione Sud', 4, 1, 0, 0, 0, 0, 0, 0, 1, 0, 1, 4, 0, 0, 75, N'Maintenance South', 0),
    (25, N'Battuti Sud', 2, 1, 0, 0, 0, 1, 0, 0, 0, 0, 1, 5, 200, 2, 80, N'Battuti South', 0),
    (26, N'Esplorazione Sud', 3, 1, 1, 0, 0, 0, 0, 1, 0, 0, 1, 6, 0, 0, 90, N'Exploration South', 0),
    (31, N'Coltivazione Generale', 1, 2, 0, 1, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 85, N'Production General', 0),
    (32, N'Ripiena Generale', 2, 2, 0, 0, 1, 0, 0, 0, 0, 0, 1, 2, 250, 2.5, 80, N'Backfill General', 0),
    (33, N'Scavo rampe Generale', 3, 2, 1, 0, 0, 0, 1, 0, 0, 0, 1, 3, 0, 0, 90, N'Ramp excavation General', 0),
    (34, N'Manutenzione Generale', 4, 2, 0, 0, 0, 0, 0, 0, 1, 0, 1, 4, 0, 0, 75, N'Maintenance General', 0),
    (35, N'Battuti Generale', 2, 2, 0, 0, 0, 1, 0, 0, 0, 0, 1, 5, 200, 2, 80, N'Battuti General', 0),
    (36, N'Esplorazione Generale', 3, 2, 1, 0, 0, 0, 0, 1, 0, 0, 1, 6, 0, 0, 90, N'Exploration General', 0),
    (41, N'Coltivazione Est Sud', 1, 3, 0, 1, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 85, N'Production South-East', 0),
    (42, N'Ripiena Est Sud', 2, 3, 0, 0, 1, 0, 0, 0, 0, 0, 1, 2, 250, 2.5, 80, N'Backfill South-East', 0),
    (43, N'Scavo rampe Est Sud', 3, 3, 1, 0, 0, 0, 1, 0, 0, 0, 1, 3, 0, 0, 90, N'Ramp excavation South-East', 0),
    (44, N'Manutenzione Est Sud', 4, 3, 0, 0, 0, 0, 0, 0, 1, 0, 1, 4, 0, 0, 75, N'Maintenance South-East', 0),
    (45, N'Battuti Est Sud', 2, 3, 0, 0, 0, 1, 0, 0, 0, 0, 1, 5, 200, 2, 80, N'Battuti South-East', 0),
    (46, N'Esplorazione Est Sud', 3, 3, 1, 0, 0, 0, 0, 1, 0, 0, 1, 6, 0, 0, 90, N'Exploration South-East', 0),
    (51, N'Coltivazione Est Nord', 1, 4, 0, 1, 0, 0, 0, 0, 0, 0, 1, 1, 0, 0, 85, N'Production North-East', 0),
    (52, N'Ripiena Est Nord', 2, 4, 0, 0, 1, 0, 0, 0, 0, 0, 1, 2, 250, 2.5, 80, N'Backfill North-East', 0),
    (53, N'Scavo rampe Est Nord', 3, 4, 1, 0, 0, 0, 1, 0, 0, 0, 1, 3, 0, 0, 90, N'Ramp excavation North-East', 0),
    (54, N'Manutenzione Est Nord', 4, 4, 0, 0, 0, 0, 0, 0, 1, 0, 1, 4, 0, 0, 75, N'Maintenance North-East', 0),
    (55, N'Battuti Est Nord', 2, 4, 0, 0, 0, 1, 0, 0, 0, 0, 1, 5, 200, 2, 80, N'Battuti North-East', 0),
    (56, N'Esplorazione Est Nord', 3, 4, 1, 0, 0, 0, 0, 1, 0, 0, 1, 6, 0, 0, 90, N'Exploration North-East', 0)
GO
-- Loaders (tonnellate per bucket), backfill trucks (mq per trip) with the plant 38, other machines
-- with the Pompa CIFA 24; machines 20 and 21 have activities to choose from (SpecificaAttivita).
INSERT INTO dbo.macchine (id, descrizione, tonnellate, gasolio, attiva, mq, portata, tipo, posizione, visibile_capiturno, visibile_officina, codice, cdc_officina, SpecificaAttivita) VALUES
    (1, N'Pala LHD 1', 5.5, 1, 1, 0, 10, N'Pala', 1, 1, 1, N'PL01', N'OF01', 0),
    (2, N'Pala LHD 2', 4.8, 1, 1, 0, 9, N'Pala', 2, 1, 1, N'PL02', N'OF01', 0),
    (3, N'Pala gommata', 6, 1, 1, 0, 12, N'Pala', 3, 1, 1, N'PL03', N'OF01', 0),
    (10, N'Camion ripiena 1', 0, 1, 1, 8, 20, N'Ripiena', 1, 1, 1, N'RP01', N'OF02', 0),
    (11, N'Camion ripiena 2', 0, 1, 1, 10, 25, N'Ripiena', 2, 1, 1, N'RP02', N'OF02', 0),
    (38, N'Impianto di ripiena', 0, 0, 1, 1.5, 0, N'Ripiena', 3, 1, 1, N'IMP01', N'OF02', 0),
    (20, N'Jumbo perforatore', 0, 1, 1, 0, 0, N'Altro', 1, 1, 1, N'JB01', N'OF03', 1),
    (21, N'Escavatore', 0, 1, 1, 0, 0, N'Altro', 2, 1, 1, N'ES01', N'OF03', 1),
    (22, N'Piattaforma elevatrice', 0, 1, 1, 0, 0, N'Altro', 3, 1, 1, N'PT01', N'OF03', 0),
    (24, N'Pompa CIFA', 0, 1, 1, 0, 0, N'Altro', 4, 1, 1, N'PC01', N'OF03', 0)
GO
INSERT INTO dbo.AttivitaMacchine (FK_Macchina, Descrizione, Attivo) VALUES
    (20, N'Perforazione volata', 1),
    (20, N'Perforazione chiodatura', 1),
    (21, N'Scavo', 1),
    (21, N'Disgaggio', 1)
GO
INSERT INTO dbo.esplosivo (id, descrizione, posizione, attivo, codiceMagazzino, costo) VALUES
    (1, N'Emulsione cartucciata', 1, 1, N'E001', 2.5),
    (2, N'ANFO', 2, 1, N'E002', 1.2),
    (3, N'Detonatori elettrici', 3, 1, N'E003', 3),
    (4, N'Miccia detonante', 4, 1, N'E004', 0.8)
GO
-- Cemento, Fluidificante and Acqua are added to backfill reports by themselves
-- (InserimentoAutoRipiena), ValorePerMQRipiena per cubic metre; Spritz beton is entered monthly.
INSERT INTO dbo.materiale (id, descrizione, posizione, preparazione, coltivazione, ripiena, manutenzione, officina, attivo, ins_mensile, unita, peso, codice_magazzino, costo, InserimentoAutoRipiena, ValorePerMQRipiena, Cemento, Fluidificante, FK_Categoria) VALUES
    (1, N'Cemento', 1, 0, 0, 1, 0, 0, 1, 0, N'q', 100, N'M001', 12, 1, 2.5, 1, 0, NULL),
    (2, N'Fluidificante', 2, 0, 0, 1, 0, 0, 1, 0, N'kg', 1, N'M002', 3, 1, 0.3, 0, 1, NULL),
    (3, N'Acqua', 3, 0, 0, 1, 0, 0, 1, 0, N'mc', 0, N'M003', 0, 1, 0.2, 0, 0, NULL),
    (4, N'Bulloni di ancoraggio', 4, 1, 1, 0, 0, 0, 1, 0, N'n.', 2, N'M004', 4, 0, NULL, 0, 0, NULL),
    (5, N'Rete elettrosaldata', 5, 1, 0, 0, 0, 0, 1, 0, N'mq', 3, N'M005', 6, 0, NULL, 0, 0, NULL),
    (6, N'Tubi di ventilazione', 6, 1, 1, 0, 0, 0, 1, 0, N'm', 1, N'M006', 8, 0, NULL, 0, 0, NULL),
    (7, N'Olio idraulico', 7, 0, 0, 0, 1, 1, 1, 0, N'l', 1, N'M007', 5, 0, NULL, 0, 0, NULL),
    (8, N'Filtri', 8, 0, 0, 0, 1, 1, 1, 0, N'n.', 0, N'M008', 15, 0, NULL, 0, 0, NULL),
    (9, N'Spritz beton', 9, 1, 0, 0, 0, 0, 1, 1, N'mc', 0, N'M009', 90, 0, NULL, 0, 0, NULL)
GO
INSERT INTO dbo.indennita (id, descrizione, attivo) VALUES
    (1, N'Indennità sottosuolo', 1),
    (2, N'Indennità disagio', 1),
    (3, N'Indennità turno notturno', 1),
    (4, N'Reperibilità', 1)
GO
INSERT INTO dbo.GlossarioAttivitaCantieri (Nome, Attivo) VALUES
    (N'Disgaggio', 1),
    (N'Perforazione volata', 1),
    (N'Caricamento e brillamento volata', 1),
    (N'Smarino', 1),
    (N'Chiodatura', 1),
    (N'Spritz beton', 1),
    (N'Pulizia cantiere', 1)
GO
INSERT INTO dbo.impostazioni_gasolio (id, min_scavo1, perc_scavo1, min_scavo2, perc_scavo2, min_ripiena1, perc_ripiena1, min_ripiena2, perc_ripiena2) VALUES
    (1, 1000, 10, 3000, 20, 500, 10, 1500, 20)
GO
