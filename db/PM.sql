-- Schema of the PM database (shift reports of the mine), as the raw SQL of MireRen, PMControls and
-- FenlaRix0 and the EF models of LinqDataAccess and EVNODOR.Controls expect it.
-- Column order matters where the code inserts without a column list or reads select * by position:
-- esplosivo, manutenzione_programmata, operaio, the four workshop lists, stato_presenza, livelli,
-- macchine, lavoro, presenza, trasportato, UtilizzoMaterialeOfficina, BloccoInserimento.
-- Ids computed by the code as max(id)+1 are plain int keys; ids the code never sets are IDENTITY.

CREATE TABLE dbo.setup (
    id int NOT NULL,
    coefficiente int NOT NULL,
    CONSTRAINT PK_setup PRIMARY KEY (id))
GO
CREATE TABLE dbo.turno (
    id int NOT NULL,
    nome nvarchar(50) NOT NULL,
    attivo bit NOT NULL,
    visibile_capiturno bit NOT NULL,
    visibile_capiturno_assenze_indennita bit NOT NULL DEFAULT (0),
    rettifica_dati bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_turno PRIMARY KEY (id))
GO
-- turno 0 means "in no shift", so operaio.turno has no foreign key.
CREATE TABLE dbo.operaio (
    matricola nvarchar(20) NOT NULL,
    cognome nvarchar(50) NOT NULL,
    nome nvarchar(50) NOT NULL,
    nota nvarchar(500) NOT NULL,
    capoturno bit NOT NULL,
    turno int NOT NULL,
    attivo bit NOT NULL,
    visibile_capiturno bit NOT NULL,
    CONSTRAINT PK_operaio PRIMARY KEY (matricola))
GO
-- password: lowercase MD5 hex of the ASCII text; capoturno: matricola of the shift leader.
CREATE TABLE dbo.permessi (
    id int NOT NULL,
    utente nvarchar(100) NOT NULL,
    password nvarchar(32) NOT NULL,
    inserimento bit NOT NULL,
    reportistica bit NOT NULL,
    gestioneElenchi bit NOT NULL,
    adminInserimento bit NOT NULL,
    admin bit NOT NULL,
    capoturno nvarchar(20) NULL,
    CONSTRAINT PK_permessi PRIMARY KEY (id))
GO
-- id_stato 0 is "presente produzione", the state written for the shift leader.
CREATE TABLE dbo.stato_presenza (
    id_stato int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    posizione int NOT NULL,
    description nvarchar(100) NOT NULL,
    carica_capoturno bit NOT NULL,
    carica_operaio bit NOT NULL,
    presente bit NOT NULL,
    manutenzione bit NOT NULL,
    sostituzione_capoturno bit NOT NULL,
    CONSTRAINT PK_stato_presenza PRIMARY KEY (id_stato))
GO
CREATE TABLE dbo.presenza (
    id int NOT NULL,
    data datetime NOT NULL,
    settimana int NOT NULL,
    matricola nvarchar(20) NOT NULL,
    stato int NOT NULL,
    turno int NOT NULL,
    ore_tot float NOT NULL,
    sabato bit NOT NULL,
    primo_turno_sabato bit NOT NULL DEFAULT (0),
    secondo_turno_sabato bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_presenza PRIMARY KEY (id),
    CONSTRAINT FK_presenza_operaio FOREIGN KEY (matricola) REFERENCES dbo.operaio (matricola))
GO
-- One row locks a day and shift to the first shift leader who logs in (positional insert).
CREATE TABLE dbo.BloccoInserimento (
    giorno date NOT NULL,
    turno int NOT NULL,
    capoturno nvarchar(20) NOT NULL,
    CONSTRAINT PK_BloccoInserimento PRIMARY KEY (giorno, turno))
GO
CREATE TABLE dbo.cdc (
    id int NOT NULL,
    cdc nvarchar(20) NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    CONSTRAINT PK_cdc PRIMARY KEY (id))
GO
CREATE TABLE dbo.subledger (
    id int NOT NULL,
    subledger nvarchar(20) NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_subledger PRIMARY KEY (id))
GO
CREATE TABLE dbo.livelli (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    cdc nvarchar(20) NOT NULL,
    attivo bit NOT NULL,
    posizione int NOT NULL,
    CONSTRAINT PK_livelli PRIMARY KEY (id))
GO
-- zona: 0 NORD, 1 SUD, 2 GENERALE, 3 EST. SUD, 4 EST. NORD. subledger is read through left joins.
CREATE TABLE dbo.cantiere (
    id int NOT NULL,
    nome nvarchar(100) NOT NULL,
    zona int NOT NULL,
    livello int NULL,
    rampa bit NULL,
    subledger int NULL,
    attivo bit NOT NULL,
    posizione int NOT NULL,
    CONSTRAINT PK_cantiere PRIMARY KEY (id),
    CONSTRAINT FK_cantiere_livelli FOREIGN KEY (livello) REFERENCES dbo.livelli (id))
GO
-- cdc is read through a left join (works without a cost centre load as "Non impostato").
-- riservato: the 19th value of the positional insert, always 0; no code names or reads it.
CREATE TABLE dbo.lavoro (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    cdc int NULL,
    zona int NOT NULL,
    preparazione bit NOT NULL,
    coltivazione bit NOT NULL,
    ripiena bit NULL,
    battuti bit NULL,
    rampe bit NULL,
    esplorazione bit NULL,
    manutenzione bit NULL,
    officina bit NULL,
    attivo bit NOT NULL,
    posizione int NOT NULL,
    cemento float NOT NULL,
    fluidificante float NOT NULL,
    db float NOT NULL,
    description nvarchar(100) NOT NULL,
    riservato int NOT NULL DEFAULT (0),
    CONSTRAINT PK_lavoro PRIMARY KEY (id))
GO
-- tipo: Pala (loader, tonnellate per bucket), Ripiena (backfill, mq per trip) or Altro.
-- The code names id 24 (Pompa CIFA) and id 38 (backfill plant).
CREATE TABLE dbo.macchine (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    tonnellate float NULL,
    gasolio bit NOT NULL,
    attiva bit NOT NULL,
    mq float NOT NULL,
    portata float NOT NULL,
    tipo nvarchar(20) NOT NULL,
    posizione int NOT NULL,
    visibile_capiturno bit NULL,
    visibile_officina bit NULL,
    codice nvarchar(50) NULL,
    cdc_officina nvarchar(50) NULL,
    SpecificaAttivita bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_macchine PRIMARY KEY (id))
GO
CREATE TABLE dbo.AttivitaMacchine (
    Id int IDENTITY(1,1) NOT NULL,
    FK_Macchina int NOT NULL,
    Descrizione nvarchar(200) NOT NULL,
    Attivo bit NOT NULL,
    CONSTRAINT PK_AttivitaMacchine PRIMARY KEY (Id),
    CONSTRAINT FK_AttivitaMacchine_macchine FOREIGN KEY (FK_Macchina) REFERENCES dbo.macchine (id))
GO
-- data_a NULL: the machine is still stopped in the workshop.
CREATE TABLE dbo.fermo_macchine_officina (
    id int NOT NULL,
    id_macchina int NOT NULL,
    data_a datetime NULL,
    CONSTRAINT PK_fermo_macchine_officina PRIMARY KEY (id))
GO
CREATE TABLE dbo.esplosivo (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    posizione int NOT NULL,
    attivo bit NOT NULL,
    codiceMagazzino nvarchar(50) NULL,
    costo float NULL,
    CONSTRAINT PK_esplosivo PRIMARY KEY (id))
GO
CREATE TABLE dbo.materiale (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    posizione int NOT NULL,
    preparazione bit NOT NULL,
    coltivazione bit NOT NULL,
    ripiena bit NOT NULL,
    manutenzione bit NULL,
    officina bit NULL,
    attivo bit NOT NULL,
    ins_mensile bit NULL,
    unita nvarchar(20) NULL,
    peso float NULL,
    codice_magazzino nvarchar(50) NULL,
    costo float NULL,
    InserimentoAutoRipiena bit NOT NULL DEFAULT (0),
    ValorePerMQRipiena float NULL,
    Cemento bit NOT NULL DEFAULT (0),
    Fluidificante bit NOT NULL DEFAULT (0),
    FK_Categoria int NULL,
    CONSTRAINT PK_materiale PRIMARY KEY (id))
GO
CREATE TABLE dbo.rapportino (
    id int NOT NULL,
    data datetime NOT NULL,
    settimana int NOT NULL,
    turno int NOT NULL,
    capoturno nvarchar(20) NOT NULL,
    cantiere int NOT NULL,
    lavoro int NOT NULL,
    coefficiente int NOT NULL,
    ore_tot float NOT NULL,
    sotto_talco bit NULL,
    sotto_cemento bit NULL,
    dettaglio_turno nvarchar(50) NOT NULL,
    sabato bit NOT NULL,
    conteggia_sterile bit NOT NULL,
    metri_avanzamento float NULL,
    metri_scavo decimal(10,2) NULL,
    effettuato_avanzamento bit NULL,
    CONSTRAINT PK_rapportino PRIMARY KEY (id),
    CONSTRAINT FK_rapportino_turno FOREIGN KEY (turno) REFERENCES dbo.turno (id),
    CONSTRAINT FK_rapportino_operaio FOREIGN KEY (capoturno) REFERENCES dbo.operaio (matricola),
    CONSTRAINT FK_rapportino_cantiere FOREIGN KEY (cantiere) REFERENCES dbo.cantiere (id),
    CONSTRAINT FK_rapportino_lavoro FOREIGN KEY (lavoro) REFERENCES dbo.lavoro (id))
GO
-- db: noise level in dB.
CREATE TABLE dbo.cdc_operai (
    id int NOT NULL,
    data datetime NOT NULL,
    settimana int NOT NULL,
    matricola nvarchar(20) NOT NULL,
    rapportino int NOT NULL,
    ore float NOT NULL,
    db float NOT NULL,
    CONSTRAINT PK_cdc_operai PRIMARY KEY (id),
    CONSTRAINT FK_cdc_operai_operaio FOREIGN KEY (matricola) REFERENCES dbo.operaio (matricola),
    CONSTRAINT FK_cdc_operai_rapportino FOREIGN KEY (rapportino) REFERENCES dbo.rapportino (id))
GO
-- Bucket counts per loader; tonnellateBenna and coefficiente are copied when the row is written.
CREATE TABLE dbo.estrazione (
    id int NOT NULL,
    rapportino int NOT NULL,
    pala int NOT NULL,
    ore float NOT NULL,
    bianco float NOT NULL,
    grigio float NOT NULL,
    doc float NOT NULL,
    sterile float NOT NULL,
    sterile_talcoso float NOT NULL,
    tonnellateBenna float NOT NULL,
    coefficiente float NOT NULL,
    CONSTRAINT PK_estrazione PRIMARY KEY (id),
    CONSTRAINT FK_estrazione_rapportino FOREIGN KEY (rapportino) REFERENCES dbo.rapportino (id),
    CONSTRAINT FK_estrazione_macchine FOREIGN KEY (pala) REFERENCES dbo.macchine (id))
GO
CREATE TABLE dbo.utilizzo_macchine (
    id int NOT NULL,
    rapportino int NOT NULL,
    macchina int NOT NULL,
    ore float NOT NULL,
    FK_Attivita int NULL,
    CONSTRAINT PK_utilizzo_macchine PRIMARY KEY (id),
    CONSTRAINT FK_utilizzo_macchine_rapportino FOREIGN KEY (rapportino) REFERENCES dbo.rapportino (id),
    CONSTRAINT FK_utilizzo_macchine_macchine FOREIGN KEY (macchina) REFERENCES dbo.macchine (id),
    CONSTRAINT FK_utilizzo_macchine_AttivitaMacchine FOREIGN KEY (FK_Attivita) REFERENCES dbo.AttivitaMacchine (Id))
GO
CREATE TABLE dbo.utilizzo_esplosivo (
    id int NOT NULL,
    rapportino int NOT NULL,
    esplosivo int NOT NULL,
    quantita float NULL,
    CONSTRAINT PK_utilizzo_esplosivo PRIMARY KEY (id),
    CONSTRAINT FK_utilizzo_esplosivo_rapportino FOREIGN KEY (rapportino) REFERENCES dbo.rapportino (id),
    CONSTRAINT FK_utilizzo_esplosivo_esplosivo FOREIGN KEY (esplosivo) REFERENCES dbo.esplosivo (id))
GO
CREATE TABLE dbo.utilizzo_materiale (
    id int NOT NULL,
    rapportino int NOT NULL,
    materiale int NOT NULL,
    quantita float NOT NULL,
    CONSTRAINT PK_utilizzo_materiale PRIMARY KEY (id),
    CONSTRAINT FK_utilizzo_materiale_rapportino FOREIGN KEY (rapportino) REFERENCES dbo.rapportino (id),
    CONSTRAINT FK_utilizzo_materiale_materiale FOREIGN KEY (materiale) REFERENCES dbo.materiale (id))
GO
-- Backfill trucks of a report: viaggi trips (cycles for the plant) of mezzo.
CREATE TABLE dbo.ripiena (
    id int NOT NULL,
    rapportino int NOT NULL,
    mezzo int NOT NULL,
    ore float NOT NULL,
    viaggi int NOT NULL,
    CONSTRAINT PK_ripiena PRIMARY KEY (id),
    CONSTRAINT FK_ripiena_rapportino FOREIGN KEY (rapportino) REFERENCES dbo.rapportino (id),
    CONSTRAINT FK_ripiena_macchine FOREIGN KEY (mezzo) REFERENCES dbo.macchine (id))
GO
CREATE TABLE dbo.attivita_rapportino (
    Id int IDENTITY(1,1) NOT NULL,
    FK_Rapportino int NOT NULL,
    DescrizioneAttivita nvarchar(max) NULL,
    Generica bit NOT NULL DEFAULT (0),
    CONSTRAINT PK_attivita_rapportino PRIMARY KEY (Id),
    CONSTRAINT FK_attivita_rapportino_rapportino FOREIGN KEY (FK_Rapportino) REFERENCES dbo.rapportino (id))
GO
CREATE TABLE dbo.GlossarioAttivitaCantieri (
    Id int IDENTITY(1,1) NOT NULL,
    Nome nvarchar(200) NOT NULL,
    Attivo bit NOT NULL,
    CONSTRAINT PK_GlossarioAttivitaCantieri PRIMARY KEY (Id))
GO
CREATE TABLE dbo.metri_esplorazione (
    Id int IDENTITY(1,1) NOT NULL,
    Data datetime NOT NULL,
    Turno int NOT NULL,
    Metri decimal(10,2) NOT NULL,
    CONSTRAINT PK_metri_esplorazione PRIMARY KEY (Id))
GO
CREATE TABLE dbo.sondaggi (
    id int IDENTITY(1,1) NOT NULL,
    cantiere int NOT NULL,
    nome nvarchar(200) NOT NULL,
    inizio_foro datetime NOT NULL,
    fine_foro datetime NOT NULL,
    metri float NOT NULL,
    turni float NOT NULL,
    CONSTRAINT PK_sondaggi PRIMARY KEY (id),
    CONSTRAINT FK_sondaggi_cantiere FOREIGN KEY (cantiere) REFERENCES dbo.cantiere (id))
GO
-- One row per day: production, transport and closing stock per zone; fisso marks a stock set by hand.
CREATE TABLE dbo.trasportato (
    id int NOT NULL,
    giorno datetime NOT NULL,
    prod_nord float NOT NULL,
    trasp_nord float NOT NULL,
    stock_nord float NOT NULL,
    prod_sud float NOT NULL,
    trasp_sud float NOT NULL,
    stock_sud float NOT NULL,
    prod_estsud float NULL,
    trasp_estsud float NULL,
    stock_estsud float NULL,
    prod_estnord float NULL,
    trasp_estnord float NULL,
    stock_estnord float NULL,
    fisso bit NULL,
    CONSTRAINT PK_trasportato PRIMARY KEY (id))
GO
CREATE TABLE dbo.logErrori (
    id int IDENTITY(1,1) NOT NULL,
    data datetime NOT NULL,
    classe nvarchar(100) NOT NULL,
    descrizione nvarchar(max) NOT NULL,
    CONSTRAINT PK_logErrori PRIMARY KEY (id))
GO
CREATE TABLE dbo.manutenzione_programmata (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    scadenza bigint NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_manutenzione_programmata PRIMARY KEY (id))
GO
CREATE TABLE dbo.posti_interventi_officina (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_posti_interventi_officina PRIMARY KEY (id))
GO
CREATE TABLE dbo.reparti_officina (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_reparti_officina PRIMARY KEY (id))
GO
CREATE TABLE dbo.sistemi_officina (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_sistemi_officina PRIMARY KEY (id))
GO
CREATE TABLE dbo.tipi_interventi_officina (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_tipi_interventi_officina PRIMARY KEY (id))
GO
CREATE TABLE dbo.UtilizzoMaterialeOfficina (
    id int NOT NULL,
    id_materiale int NOT NULL,
    intervento int NOT NULL,
    quantita float NOT NULL,
    CONSTRAINT PK_UtilizzoMaterialeOfficina PRIMARY KEY (id))
GO
CREATE TABLE dbo.ore_operai_officina (
    id int NOT NULL,
    data datetime NOT NULL,
    matricola nvarchar(20) NOT NULL,
    intervento int NOT NULL,
    ore float NOT NULL,
    CONSTRAINT PK_ore_operai_officina PRIMARY KEY (id))
GO
CREATE TABLE dbo.indennita (
    id int NOT NULL,
    descrizione nvarchar(100) NOT NULL,
    attivo bit NOT NULL,
    CONSTRAINT PK_indennita PRIMARY KEY (id))
GO
CREATE TABLE dbo.indennita_assegnate (
    id int IDENTITY(1,1) NOT NULL,
    id_indennita int NOT NULL,
    matricola_operaio nvarchar(20) NOT NULL,
    matricola_capoturno nvarchar(20) NOT NULL,
    numero int NOT NULL,
    data datetime NOT NULL,
    note nvarchar(500) NULL,
    CONSTRAINT PK_indennita_assegnate PRIMARY KEY (id),
    CONSTRAINT FK_indennita_assegnate_indennita FOREIGN KEY (id_indennita) REFERENCES dbo.indennita (id),
    CONSTRAINT FK_indennita_assegnate_operaio FOREIGN KEY (matricola_operaio) REFERENCES dbo.operaio (matricola))
GO
CREATE TABLE dbo.anomalie_presenze_operai (
    Id int IDENTITY(1,1) NOT NULL,
    Matricola nvarchar(20) NOT NULL,
    Data datetime NOT NULL,
    TipoVariazione nvarchar(100) NOT NULL,
    Note nvarchar(500) NULL,
    MatricolaCapoturno nvarchar(20) NOT NULL,
    CONSTRAINT PK_anomalie_presenze_operai PRIMARY KEY (Id),
    CONSTRAINT FK_anomalie_presenze_operai_operaio FOREIGN KEY (Matricola) REFERENCES dbo.operaio (matricola))
GO
CREATE TABLE dbo.consumi_gasolio (
    id int IDENTITY(1,1) NOT NULL,
    data datetime NOT NULL,
    litri float NOT NULL,
    CONSTRAINT PK_consumi_gasolio PRIMARY KEY (id))
GO
-- Fuel split settings, row id 1: thresholds (min_) and percentages (perc_) for excavation and backfill.
CREATE TABLE dbo.impostazioni_gasolio (
    id int NOT NULL,
    min_scavo1 float NOT NULL,
    perc_scavo1 float NOT NULL,
    min_scavo2 float NOT NULL,
    perc_scavo2 float NOT NULL,
    min_ripiena1 float NOT NULL,
    perc_ripiena1 float NOT NULL,
    min_ripiena2 float NOT NULL,
    perc_ripiena2 float NOT NULL,
    CONSTRAINT PK_impostazioni_gasolio PRIMARY KEY (id))
GO
