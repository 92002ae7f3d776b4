-- The program's own database (SQLite), as the ADODB stand-in reads it: BIT columns give Boolean,
-- DATETIME columns Date, INTEGER columns Integer, VARCHAR(n) columns String with DefinedSize n.
-- The dates of the section tables, DATAIMPEGNO and the "X" flags are text, as the grids and the
-- telematic import keep them ("dd/mm/yyyy", "X" or "").

-- Companies. CodiceAna is text: the source program's company code (numeric or not) or the next
-- free number, compared both quoted and unquoted.
CREATE TABLE AB_AZIENDE (
    CodiceAna VARCHAR(20) PRIMARY KEY,
    CF VARCHAR(16),
    PARTITAIVA VARCHAR(11),
    CODATTIVITA VARCHAR(8),
    EMAIL VARCHAR(50),
    TELEFONO VARCHAR(12),
    FAX VARCHAR(12),
    Persona BIT DEFAULT 0,
    COGNOME VARCHAR(24),
    NOME VARCHAR(20),
    SESSO VARCHAR(1),
    DATANASCITA DATETIME,
    COMUNENASCITA VARCHAR(40),
    PROVINCIANASCITA VARCHAR(2),
    RS VARCHAR(60),
    DDCodiceFiscale VARCHAR(16),
    DDCodiceCarica VARCHAR(2),
    DDDataInizio DATETIME,
    DDDataFine DATETIME,
    DDCOGNOME VARCHAR(24),
    DDNOME VARCHAR(20),
    DDSesso VARCHAR(1),
    DDDATANASCITA DATETIME,
    DDCOMUNENASCITA VARCHAR(40),
    DDPROVINCIANASCITA VARCHAR(2),
    DDRS VARCHAR(60),
    INTERMEDIARIOCF VARCHAR(16),
    INTERMEDIARIONCAF VARCHAR(5),
    ABACO BIT DEFAULT 0,
    GESTIONALE BIT DEFAULT 0,
    INTERMEDIARIORS VARCHAR(60),
    PARCELLAZIONE BIT DEFAULT 0
);

-- Returns (frontespizio): one row per return, its ID the key of the section rows.
CREATE TABLE AB_FRONTESPIZIO (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    CodiceAna VARCHAR(20),
    ANNO VARCHAR(4),
    MESE VARCHAR(2),
    TIPOINVIO VARCHAR(1),
    PROTOCOLLO_SOST_ANN VARCHAR(17),
    PROTOCOLLO VARCHAR(6),
    TIPO_DATI VARCHAR(2),
    DATAIMPEGNO VARCHAR(10),
    TIPO_IMPEGNO VARCHAR(1),
    PROGRESSIVO_INVIO INTEGER,
    TOT_INVII INTEGER,
    FA BIT DEFAULT 0,
    SA BIT DEFAULT 0,
    BL BIT DEFAULT 0,
    FE BIT DEFAULT 0,
    FR BIT DEFAULT 0,
    NE BIT DEFAULT 0,
    NR BIT DEFAULT 0,
    DF BIT DEFAULT 0,
    FN BIT DEFAULT 0,
    SE BIT DEFAULT 0,
    TU BIT DEFAULT 0,
    FA001 INTEGER,
    SA002 INTEGER,
    BL003_1 INTEGER,
    BL003_2 INTEGER,
    BL003_3 INTEGER,
    FE004_1 INTEGER,
    FE004_2 INTEGER,
    FR005_1 INTEGER,
    FR005_2 INTEGER,
    NE006 INTEGER,
    NR007 INTEGER,
    DF008 INTEGER,
    FN009 INTEGER,
    SE010 INTEGER,
    TU011 INTEGER,
    INVIATO BIT DEFAULT 0
);

-- Version of the program that last opened the database (one row, written by Conversioni).
CREATE TABLE _RELEASE (
    Major VARCHAR(3),
    Minor VARCHAR(3),
    Revision VARCHAR(3)
);

-- Customers and suppliers of the BL and SE rows (their ID_ANA).
CREATE TABLE _ANA_CLI_FOR (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    COGNOME VARCHAR(24),
    NOME VARCHAR(20),
    DATA_NASCITA DATETIME,
    COMUNE_NASCITA VARCHAR(40),
    PROVINCIA_NASCITA VARCHAR(2),
    STATO_ESTERO_DOMICILIO VARCHAR(3),
    DENOMINAZIONE VARCHAR(60),
    CITTA_SEDE_LEGALE VARCHAR(40),
    STATO_ESTERO_SEDE_LEGALE VARCHAR(3),
    INDIRIZZO_SEDE_LEGALE VARCHAR(40),
    CODICE_IVA VARCHAR(16)
);

-- Section tables: ID is the return's (AB_FRONTESPIZIO.ID), PROGRESSIVO the row's number in it.
CREATE TABLE FA (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    PIVA VARCHAR(11),
    CF VARCHAR(16),
    DOC_RIEPILOGATIVO VARCHAR(1),
    N_ATTIVE INTEGER,
    N_PASSIVE INTEGER,
    NOLEGGIO_LEASING VARCHAR(1),
    ATTIVE_IMPONIBILE INTEGER,
    ATTIVE_IMPOSTA INTEGER,
    ATTIVE_IVA_NO_ESPOSTA INTEGER,
    ATTIVE_NC INTEGER,
    ATTIVE_IMPOSTA_NC INTEGER,
    PASSIVE_IMPONIBILE INTEGER,
    PASSIVE_IMPOSTA INTEGER,
    PASSIVE_IVA_NO_ESPOSTA INTEGER,
    PASSIVE_NC INTEGER,
    PASSIVE_IMPOSTA_NC INTEGER,
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE SA (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    CF VARCHAR(16),
    N_OPERAZIONI INTEGER,
    IMPORTO INTEGER,
    NOLEGGIO_LEASING VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE BL (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    COGNOME VARCHAR(24),
    NOME VARCHAR(20),
    DATA_NASCITA VARCHAR(10),
    COMUNE_NASCITA VARCHAR(40),
    PROVINCIA_NASCITA VARCHAR(2),
    STATO_ESTERO_DOMICILIO VARCHAR(3),
    DENOMINAZIONE VARCHAR(60),
    CITTA_SEDE_LEGALE VARCHAR(40),
    STATO_ESTERO_SEDE_LEGALE VARCHAR(3),
    INDIRIZZO_SEDE_LEGALE VARCHAR(40),
    CODICE_IVA VARCHAR(16),
    OP_BL VARCHAR(1),
    OP_NO_RESIDENTI VARCHAR(1),
    ACQ_SERVIZI_NO_RESIDENTI VARCHAR(1),
    A_IMPONIBILE INTEGER,
    A_IMPOSTA INTEGER,
    A_IMPORTO_BENI INTEGER,
    A_IMPORTO_SERVIZI INTEGER,
    A_NC_IMPONIBILE INTEGER,
    A_NC_IMPOSTA INTEGER,
    P_IMPONIBILE INTEGER,
    P_IMPOSTA INTEGER,
    P_IMPORTO_NO_IVA INTEGER,
    P_NC_IMPONIBILE INTEGER,
    P_NC_IMPOSTA INTEGER,
    ID_ANA INTEGER,
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE FE (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    PARTITA_IVA VARCHAR(11),
    CODICE_FISCALE VARCHAR(16),
    DOC_RIEPILOGATIVO VARCHAR(1),
    IVA_NON_ESPOSTA VARCHAR(1),
    NOLEGGIO_LEASING VARCHAR(1),
    AUTOFATTURA VARCHAR(1),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    N_DOC VARCHAR(20),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE NE (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    PARTITA_IVA VARCHAR(11),
    CODICE_FISCALE VARCHAR(16),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    N_DOC VARCHAR(20),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE DF (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    CF VARCHAR(16),
    DATA_OP VARCHAR(10),
    IMPORTO INTEGER,
    NOLEGGIO_LEASING VARCHAR(1),
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE FR (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    PARTITA_IVA VARCHAR(11),
    DOC_RIEPILOGATIVO VARCHAR(1),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    IVA_NON_ESPOSTA VARCHAR(1),
    OP_REV_CHARGE VARCHAR(1),
    AUTOFATTURA VARCHAR(1),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE NR (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    PARTITA_IVA VARCHAR(11),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE FN (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    COGNOME VARCHAR(24),
    NOME VARCHAR(20),
    DATA_NASCITA VARCHAR(10),
    COMUNE_NASCITA VARCHAR(40),
    PROVINCIA_NASCITA VARCHAR(2),
    STATO_ESTERO_DOMICILIO VARCHAR(3),
    DENOMINAZIONE VARCHAR(60),
    CITTA_SEDE_LEGALE VARCHAR(40),
    STATO_ESTERO_SEDE_LEGALE VARCHAR(3),
    INDIRIZZO_SEDE_LEGALE VARCHAR(40),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    N_DOC VARCHAR(20),
    NOLEGGIO_LEASING VARCHAR(1),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE TU (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    COGNOME VARCHAR(24),
    NOME VARCHAR(20),
    DATA_NASCITA VARCHAR(10),
    COMUNE_NASCITA VARCHAR(40),
    PROVINCIA_NASCITA VARCHAR(2),
    CITTA_ESTERO_RESIDENZA VARCHAR(40),
    STATO_ESTERO_RESIDENZA VARCHAR(3),
    INDIRIZZO_RESIDENZA VARCHAR(40),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    N_DOC VARCHAR(20),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    PRIMARY KEY (ID, PROGRESSIVO)
);

CREATE TABLE SE (
    ID INTEGER NOT NULL,
    CodiceAna VARCHAR(20),
    PROGRESSIVO INTEGER NOT NULL,
    COGNOME VARCHAR(24),
    NOME VARCHAR(20),
    DATA_NASCITA VARCHAR(10),
    COMUNE_NASCITA VARCHAR(40),
    PROVINCIA_NASCITA VARCHAR(2),
    STATO_ESTERO_DOMICILIO VARCHAR(3),
    DENOMINAZIONE VARCHAR(60),
    CITTA_SEDE_LEGALE VARCHAR(40),
    STATO_ESTERO_SEDE_LEGALE VARCHAR(3),
    INDIRIZZO_SEDE_LEGALE VARCHAR(40),
    CODICE_IVA VARCHAR(16),
    DATA_DOC VARCHAR(10),
    DATA_REG VARCHAR(10),
    N_DOC VARCHAR(20),
    IMPORTO INTEGER,
    IMPOSTA INTEGER,
    CONFERMA_IMPORTO VARCHAR(1),
    ID_ANA INTEGER,
    PRIMARY KEY (ID, PROGRESSIVO)
);

-- Lookups.
CREATE TABLE _PROVINCE (
    CODICE VARCHAR(2) PRIMARY KEY,
    DESCRIZIONE VARCHAR(50)
);

CREATE TABLE _PAESI_INTERNAZIONALI (
    CODICE VARCHAR(3) PRIMARY KEY,
    DESCRIZIONE VARCHAR(50)
);

CREATE TABLE _CODICEATTIVITA (
    CODICE VARCHAR(8) PRIMARY KEY,
    DESCRIZIONE VARCHAR(255)
);

INSERT INTO _PROVINCE (CODICE, DESCRIZIONE) VALUES
    ('AG', 'Agrigento'), ('AL', 'Alessandria'), ('AN', 'Ancona'), ('AO', 'Aosta'), ('AQ', 'L''Aquila'),
    ('AR', 'Arezzo'), ('AP', 'Ascoli Piceno'), ('AT', 'Asti'), ('AV', 'Avellino'), ('BA', 'Bari'),
    ('BT', 'Barletta-Andria-Trani'), ('BL', 'Belluno'), ('BN', 'Benevento'), ('BG', 'Bergamo'), ('BI', 'Biella'),
    ('BO', 'Bologna'), ('BZ', 'Bolzano'), ('BS', 'Brescia'), ('BR', 'Brindisi'), ('CA', 'Cagliari'),
    ('CL', 'Caltanissetta'), ('CB', 'Campobasso'), ('CI', 'Carbonia-Iglesias'), ('CE', 'Caserta'), ('CT', 'Catania'),
    ('CZ', 'Catanzaro'), ('CH', 'Chieti'), ('CO', 'Como'), ('CS', 'Cosenza'), ('CR', 'Cremona'),
    ('KR', 'Crotone'), ('CN', 'Cuneo'), ('EN', 'Enna'), ('FM', 'Fermo'), ('FE', 'Ferrara'),
    ('FI', 'Firenze'), ('FG', 'Foggia'), ('FC', 'Forlì-Cesena'), ('FR', 'Frosinone'), ('GE', 'Genova'),
    ('GO', 'Gorizia'), ('GR', 'Grosseto'), ('IM', 'Imperia'), ('IS', 'Isernia'), ('SP', 'La Spezia'),
    ('LT', 'Latina'), ('LE', 'Lecce'), ('LC', 'Lecco'), ('LI', 'Livorno'), ('LO', 'Lodi'),
    ('LU', 'Lucca'), ('MC', 'Macerata'), ('MN', 'Mantova'), ('MS', 'Massa-Carrara'), ('MT', 'Matera'),
    ('VS', 'Medio Campidano'), ('ME', 'Messina'), ('MI', 'Milano'), ('MO', 'Modena'), ('MB', 'Monza e della Brianza'),
    ('NA', 'Napoli'), ('NO', 'Novara'), ('NU', 'Nuoro'), ('OG', 'Ogliastra'), ('OT', 'Olbia-Tempio'),
    ('OR', 'Oristano'), ('PD', 'Padova'), ('PA', 'Palermo'), ('PR', 'Parma'), ('PV', 'Pavia'),
    ('PG', 'Perugia'), ('PU', 'Pesaro e Urbino'), ('PE', 'Pescara'), ('PC', 'Piacenza'), ('PI', 'Pisa'),
    ('PT', 'Pistoia'), ('PN', 'Pordenone'), ('PZ', 'Potenza'), ('PO', 'Prato'), ('RG', 'Ragusa'),
    ('RA', 'Ravenna'), ('RC', 'Reggio Calabria'), ('RE', 'Reggio Emilia'), ('RI', 'Rieti'), ('RN', 'Rimini'),
    ('RM', 'Roma'), ('RO', 'Rovigo'), ('SA', 'Salerno'), ('SS', 'Sassari'), ('SV', 'Savona'),
    ('SI', 'Siena'), ('SR', 'Siracusa'), ('SO', 'Sondrio'), ('TA', 'Taranto'), ('TE', 'Teramo'),
    ('TR', 'Terni'), ('TO', 'Torino'), ('TP', 'Trapani'), ('TN', 'Trento'), ('TV', 'Treviso'),
    ('TS', 'Trieste'), ('UD', 'Udine'), ('VA', 'Varese'), ('VE', 'Venezia'), ('VB', 'Verbano-Cusio-Ossola'),
    ('VC', 'Vercelli'), ('VR', 'Verona'), ('VV', 'Vibo Valentia'), ('VI', 'Vicenza'), ('VT', 'Viterbo'),
    ('EE', 'Estero');

INSERT INTO _PAESI_INTERNAZIONALI (CODICE, DESCRIZIONE) VALUES
    ('006', 'Argentina'), ('007', 'Australia'), ('008', 'Austria'), ('009', 'Belgio'), ('011', 'Brasile'),
    ('012', 'Bulgaria'), ('013', 'Canada'), ('016', 'Cina'), ('021', 'Danimarca'), ('023', 'Egitto'),
    ('028', 'Finlandia'), ('029', 'Francia'), ('031', 'Regno Unito'), ('032', 'Grecia'), ('037', 'San Marino'),
    ('040', 'Irlanda'), ('041', 'Islanda'), ('046', 'Messico'), ('048', 'Norvegia'), ('050', 'Paesi Bassi'),
    ('054', 'Polonia'), ('055', 'Portogallo'), ('061', 'Romania'), ('067', 'Spagna'), ('068', 'Svezia'),
    ('069', 'Stati Uniti d''America'), ('071', 'Svizzera'), ('075', 'Tunisia'), ('076', 'Turchia'), ('077', 'Ungheria'),
    ('088', 'Giappone'), ('090', 'Liechtenstein'), ('091', 'Principato di Monaco'), ('092', 'Lussemburgo'), ('094', 'Germania'),
    ('101', 'Cipro'), ('105', 'Malta'), ('107', 'Marocco'), ('114', 'India'), ('257', 'Estonia'),
    ('258', 'Lettonia'), ('259', 'Lituania'), ('260', 'Slovenia'), ('261', 'Croazia'), ('262', 'Federazione Russa'),
    ('275', 'Repubblica Ceca'), ('276', 'Slovacchia');

INSERT INTO _CODICEATTIVITA (CODICE, DESCRIZIONE) VALUES
    ('01.11.10', 'Coltivazione di cereali (escluso il riso)'),
    ('10.71.10', 'Produzione di prodotti di panetteria freschi'),
    ('41.20.00', 'Costruzione di edifici residenziali e non residenziali'),
    ('43.21.01', 'Installazione di impianti elettrici in edifici o in altre opere di costruzione'),
    ('45.20.10', 'Riparazioni meccaniche di autoveicoli'),
    ('46.90.00', 'Commercio all''ingrosso non specializzato'),
    ('47.11.40', 'Minimercati ed altri esercizi non specializzati di alimentari vari'),
    ('49.41.00', 'Trasporto di merci su strada'),
    ('55.10.00', 'Alberghi'),
    ('56.10.11', 'Ristorazione con somministrazione'),
    ('62.01.00', 'Produzione di software non connesso all''edizione'),
    ('68.20.01', 'Locazione immobiliare di beni propri o in leasing (affitto)'),
    ('69.10.10', 'Attività degli studi legali'),
    ('69.20.11', 'Servizi forniti da dottori commercialisti'),
    ('69.20.12', 'Servizi forniti da ragionieri e periti commerciali'),
    ('71.11.00', 'Attività degli studi di architettura'),
    ('71.12.10', 'Attività degli studi di ingegneria'),
    ('86.21.00', 'Servizi degli studi medici di medicina generale'),
    ('96.02.01', 'Servizi dei saloni di barbiere e parrucchiere');
