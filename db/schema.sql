-- Schema of the parking-space management: the plug-in's own tables and the host tables its queries join.
-- Flags are boolean, ids integer, costs numeric; citext where SQL Server's case-insensitive comparison matters
-- (LIKE filters, DISTINCT / NOT IN on names). db/create.sh creates the citext extension and loads
-- stubs/db/sqlserver.sql (the SQL Server dialect) before this file.

-- Host: properties, objects (buildings), versions
CREATE TABLE T_LIEGENSCHAFT (
    LIEGID varchar(6) PRIMARY KEY,
    WIRTSCHAFTSKOERPER citext,
    STRASSE varchar(100), HAUSNR varchar(20), PLZ varchar(10), ORT varchar(100),
    ADRESSE citext,
    EIGENTUEMER citext,
    DATUM_ERINNERUNG timestamp
);

CREATE TABLE T_OBJEKT (
    LIEGID varchar(6) NOT NULL,
    OBJID varchar(3) NOT NULL,
    BEZ citext,
    OBJEKTTYP citext,
    PRIMARY KEY (LIEGID, OBJID)
);

CREATE TABLE T_FM_VERSION (
    ID serial PRIMARY KEY,
    NAME varchar(100) NOT NULL,
    BESTAND boolean NOT NULL DEFAULT false,
    VERSION integer NOT NULL DEFAULT 1,
    RKV_ID varchar(22) NOT NULL,          -- property id (LIEGID)
    BER_ID integer NOT NULL DEFAULT 6     -- area; 6 = parking
);

-- version relations (source version -> destination version)
CREATE TABLE T_FM_VERSION_RELATION (
    ID serial PRIMARY KEY,
    SRC_VERS_ID integer NOT NULL,
    DEST_VERS_ID integer NOT NULL,
    BER_ID integer NOT NULL DEFAULT 6
);

-- Host: personnel master data ("IPA") and phone book
CREATE TABLE T_FMS_PERSON (
    PNR varchar(20) NOT NULL,
    DVERNR varchar(10) NOT NULL DEFAULT '',
    FNAM citext, VNAM citext,
    IDENT citext,                          -- display name "Name, Vorname"
    DSTNRK varchar(20), DSTNRZK varchar(20),
    PERSTYPE integer,                      -- 10 = permanent space holder
    AUSDT timestamp,                       -- leaving date
    ABWVON timestamp, ABWBIS timestamp,    -- absence from / to
    EXTERN boolean NOT NULL DEFAULT false, -- external user (not from personnel data)
    PRIMARY KEY (PNR, DVERNR)
);

CREATE TABLE T_telvz_vwMitarbeiterErw (
    ID integer PRIMARY KEY,                -- = personnel number
    EMAIL varchar(100),
    KLAPPE varchar(20)
);

-- Host: departments and occupancy planning
CREATE TABLE T_FM_ABTEILUNG (
    ID serial PRIMARY KEY,
    NAME varchar(100) NOT NULL,
    NAME_KURZ varchar(50) NOT NULL,
    NAME_LANG varchar(255),
    KOPF smallint,
    RKV_ID varchar(22),                    -- floor ("Stockwerk")
    FILTER_DSTNRK varchar(2000),           -- quoted list 'A1','B2'
    FILTER_DSTNRZK varchar(2000),
    DIREKTION varchar(100),
    CRUID integer, CRDAT timestamp, CHUID integer, CHDAT timestamp
);

CREATE TABLE T_FM_BELEGPERS (
    ID serial PRIMARY KEY,
    ABT_ID integer,
    PNR varchar(20)
);

CREATE TABLE T_FM_BELEGFLAECHE (
    ID serial PRIMARY KEY,
    BELEG_ID integer,
    BER_ID integer,
    RKV_ID varchar(22)
);

-- Parking types per property
CREATE TABLE T_FM_PARKPLATZTYP (
    ID serial PRIMARY KEY,
    BEZ citext NOT NULL,
    RKV_ID varchar(6) NOT NULL,            -- property id
    CHUID integer, CHDAT timestamp
);

-- One row per user assignment of a space, per free space, and per pool user (PNUM 0) of a department
CREATE TABLE T_FM_PARKPLATZ (
    ROW_ID serial PRIMARY KEY,
    VERSION_ID integer NOT NULL,
    PNUM integer NOT NULL,                 -- space number; 0 = department pool; negative during swaps
    ABT_ID integer,
    RKV_ID varchar(6),                     -- property id (LIEGID)
    UABTEILUNG citext,
    BEMERKUNG citext,
    PNR varchar(20) NOT NULL DEFAULT '',
    DVERNR varchar(10) NOT NULL DEFAULT '',
    FNAM citext, VNAM citext,
    IDENT citext NOT NULL DEFAULT '',
    DSTNRK varchar(100), DSTNRZK varchar(100),
    KENNZ01 varchar(20), KENNZ02 varchar(20), KENNZ03 varchar(20),
    PFREI boolean NOT NULL DEFAULT false,
    PERSTYPE integer,
    CRUID integer, CRDAT timestamp, CHUID integer, CHDAT timestamp
);
CREATE INDEX IX_FM_PARKPLATZ_VERS ON T_FM_PARKPLATZ (VERSION_ID, PNUM);

-- Attributes of a space (kept by number, so they survive when its rows are deleted or moved)
CREATE TABLE T_FM_PARKPLATZ_STAMM (
    VERSION_ID integer NOT NULL,
    PNUM integer NOT NULL,
    TYP integer,                           -- T_FM_PARKPLATZTYP.ID
    BEZ varchar(100),                      -- label
    CHUID integer, CHDAT timestamp,
    PRIMARY KEY (VERSION_ID, PNUM)
);

-- Link space -> drawing element
CREATE TABLE T_FM_PARKPLATZ_ZUWEISUNG (
    ID serial PRIMARY KEY,
    VERSION_ID integer NOT NULL,
    PNUM integer NOT NULL,
    RKV_ID varchar(22) NOT NULL,
    GEWERK_ID varchar(10),
    CRUID integer, CRDAT timestamp, CHUID integer, CHDAT timestamp,
    UNIQUE (VERSION_ID, PNUM),
    UNIQUE (VERSION_ID, RKV_ID)
);

-- Host: drawn parking spaces
CREATE TABLE QRR_PARKPLATZ (
    RKV_ID varchar(22) PRIMARY KEY,
    BESCHRIFTUNG citext,
    OBERFLAECHENBELAG citext,
    NUTZUNG citext
);

-- Parking surveys
CREATE TABLE T_FM_DIENSTSTELLE (
    ID serial PRIMARY KEY,
    DNAME varchar(100) NOT NULL
);

CREATE TABLE T_FM_PARKPLATZERHEBUNG_QUALITAET (
    ID integer PRIMARY KEY,                -- 1..6 = the fee slots of the import
    QNAME varchar(100) NOT NULL
);

CREATE TABLE T_FM_PARKPLATZERHEBUNG (
    ID serial PRIMARY KEY,
    LIEGID varchar(6) NOT NULL DEFAULT '000000',   -- '000000' = no property
    OBJEKT_ID varchar(3) NOT NULL DEFAULT '000',   -- '000' = whole property
    BW_ID integer NOT NULL DEFAULT 0,
    DST_ID integer,
    ANMERKUNG text,
    VNAM varchar(100), FNAM varchar(100), TELNR varchar(50), EMAIL varchar(100),
    PNR varchar(20), DVERNR varchar(10),
    CRUID integer NOT NULL DEFAULT 0, CRDAT timestamp,
    CHUID integer NOT NULL DEFAULT 0, CHDAT timestamp,
    END_DATE timestamp
);

CREATE TABLE T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN (
    ID serial PRIMARY KEY,
    ERHEBUNGSID integer NOT NULL,
    QID integer,
    ANZAHL integer NOT NULL DEFAULT 0,
    KOSTEN numeric(12,2) NOT NULL DEFAULT 0,
    BESCHREIBUNG varchar(255),
    CRUID integer, CRDAT timestamp, CHUID integer, CHDAT timestamp
);

-- Import staging for surveys
CREATE TABLE Z_PARKPLATZ (
    liegid varchar(6), objekt_id varchar(3),
    bw_id integer NOT NULL DEFAULT 0, dst_id integer,
    Anmerkung text,
    per_vname varchar(100), per_fname varchar(100), per_tel varchar(50), per_email varchar(100),
    per_pnr varchar(20), per_dvernr varchar(10),
    anzahl integer NOT NULL DEFAULT 0, kosten numeric(12,2) NOT NULL DEFAULT 0, kosten_beschr varchar(255),
    anzahl2 integer NOT NULL DEFAULT 0, kosten2 numeric(12,2) NOT NULL DEFAULT 0, kosten_beschr2 varchar(255),
    anzahl3 integer NOT NULL DEFAULT 0, kosten3 numeric(12,2) NOT NULL DEFAULT 0, kosten_beschr3 varchar(255),
    anzahl4 integer NOT NULL DEFAULT 0, kosten4 numeric(12,2) NOT NULL DEFAULT 0, kosten_beschr4 varchar(255),
    anzahl5 integer NOT NULL DEFAULT 0, kosten5 numeric(12,2) NOT NULL DEFAULT 0, kosten_beschr5 varchar(255),
    anzahl6 integer NOT NULL DEFAULT 0, kosten6 numeric(12,2) NOT NULL DEFAULT 0, kosten_beschr6 varchar(255)
);
