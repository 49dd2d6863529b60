-- The rows every test starts from: property 100001 (objects 001, 002), versions 1 (Bestand) and 2 (Planung),
-- departments 1 (VW, persons A1) and 2 (TE, persons B1), spaces of version 1 in department 1:
-- 1 shared by Maier and Huber (linked to element ...-188-001), 2 free, 3 Berger; pool (0): Schmid.
TRUNCATE T_LIEGENSCHAFT, T_OBJEKT, T_FM_VERSION, T_FM_VERSION_RELATION, T_FMS_PERSON, T_telvz_vwMitarbeiterErw,
  T_FM_ABTEILUNG, T_FM_BELEGPERS, T_FM_BELEGFLAECHE, T_FM_PARKPLATZTYP, T_FM_PARKPLATZ, T_FM_PARKPLATZ_STAMM,
  T_FM_PARKPLATZ_ZUWEISUNG, QRR_PARKPLATZ, T_FM_DIENSTSTELLE, T_FM_PARKPLATZERHEBUNG_QUALITAET, T_FM_PARKPLATZERHEBUNG,
  T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN, Z_PARKPLATZ RESTART IDENTITY;

INSERT INTO T_LIEGENSCHAFT (LIEGID, WIRTSCHAFTSKOERPER, STRASSE, HAUSNR, PLZ, ORT, ADRESSE, EIGENTUEMER) VALUES
 ('100001', 'Amtshaus', 'Hauptstraße', '1', '4020', 'Linz', 'Hauptstraße 1, 4020 Linz', 'Land'),
 ('100002', 'Bezirkshaus', 'Stadtplatz', '3', '4600', 'Wels', 'Stadtplatz 3, 4600 Wels', 'Miete');
INSERT INTO T_OBJEKT (LIEGID, OBJID, BEZ, OBJEKTTYP) VALUES
 ('100001', '001', 'Hauptgebäude', 'Büro'), ('100001', '002', 'Garage', 'Garage'), ('100002', '001', 'Bezirkshaus', 'Büro');
INSERT INTO T_FM_VERSION (NAME, BESTAND, VERSION, RKV_ID, BER_ID) VALUES
 ('Bestand', true, 1, '100001', 6), ('Planung', false, 2, '100001', 6);
INSERT INTO T_FM_ABTEILUNG (NAME, NAME_KURZ, NAME_LANG, KOPF, RKV_ID, FILTER_DSTNRK, FILTER_DSTNRZK, DIREKTION) VALUES
 ('VW', 'VW', 'Verwaltung', 12, '100001-001-001', '''A1''', '''A1''', 'Inneres'),
 ('TE', 'TE', 'Technik', 8, '100001-002-001', '''B1''', '''B1''', 'Bau');
INSERT INTO T_FMS_PERSON (PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK, PERSTYPE, EXTERN) VALUES
 ('1001', '01', 'Maier', 'Anna', 'Maier, Anna', 'A1', 'A1', 1, false),
 ('1002', '01', 'Huber', 'Karl', 'Huber, Karl', 'A1', 'A1', 1, false),
 ('1003', '01', 'Berger', 'Eva', 'Berger, Eva', 'A1', 'A1', 1, false),
 ('1004', '01', 'Gruber', 'Franz', 'Gruber, Franz', 'A1', 'A1', 1, false),
 ('1005', '01', 'Wagner', 'Maria', 'Wagner, Maria', 'B1', 'B1', 1, false),
 ('1007', '01', 'Schmid', 'Lisa', 'Schmid, Lisa', 'A1', 'A1', 1, false),
 ('9001', '00', 'Extern', 'Fritz', 'Extern, Fritz', NULL, NULL, 90, true);
INSERT INTO T_telvz_vwMitarbeiterErw (ID, EMAIL, KLAPPE) VALUES (1001, 'anna.maier@example.org', '1201');
INSERT INTO T_FM_PARKPLATZTYP (BEZ, RKV_ID) VALUES ('PKW', '100001'), ('Garage', '100001');
INSERT INTO T_FM_PARKPLATZ (VERSION_ID, PNUM, ABT_ID, RKV_ID, UABTEILUNG, BEMERKUNG, PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK, KENNZ01, KENNZ02, KENNZ03, PFREI) VALUES
 (1, 1, 1, '100001', 'Personal', NULL, '1001', '01', 'Maier', 'Anna', 'Maier, Anna', 'A1', 'A1', 'L', '123', 'AB', false),
 (1, 1, 1, '100001', 'Buchhaltung', NULL, '1002', '01', 'Huber', 'Karl', 'Huber, Karl', 'A1', 'A1', 'L', '456', 'CD', false),
 (1, 2, 1, '100001', NULL, NULL, '', '', NULL, NULL, '*** FREI ***', NULL, NULL, NULL, NULL, NULL, true),
 (1, 3, 1, '100001', 'Personal', NULL, '1003', '01', 'Berger', 'Eva', 'Berger, Eva', 'A1', 'A1', 'W', '77', 'X', false),
 (1, 0, 1, '100001', 'Personal', NULL, '1007', '01', 'Schmid', 'Lisa', 'Schmid, Lisa', 'A1', 'A1', NULL, NULL, NULL, false);
INSERT INTO T_FM_PARKPLATZ_STAMM (VERSION_ID, PNUM, TYP, BEZ) VALUES (1, 1, 1, 'P1'), (1, 2, 1, 'P2'), (1, 3, 2, 'G3');
INSERT INTO T_FM_PARKPLATZ_ZUWEISUNG (VERSION_ID, PNUM, RKV_ID, GEWERK_ID) VALUES (1, 1, '100001-001-001-188-001', '188');
INSERT INTO QRR_PARKPLATZ (RKV_ID, BESCHRIFTUNG, OBERFLAECHENBELAG, NUTZUNG) VALUES
 ('100001-001-001-188-001', 'P1', 'Asphalt', 'PKW'), ('100001-001-001-188-002', 'P2', 'Beton', 'Garage');
INSERT INTO T_FM_DIENSTSTELLE (DNAME) VALUES ('Bezirkshauptmannschaft'), ('Straßenmeisterei');
INSERT INTO T_FM_PARKPLATZERHEBUNG_QUALITAET (ID, QNAME) VALUES
 (1, 'Freifläche'), (2, 'Überdacht'), (3, 'Garage'), (4, 'Tiefgarage'), (5, 'Motorrad'), (6, 'Sonstiges');
INSERT INTO T_FM_PARKPLATZERHEBUNG (LIEGID, OBJEKT_ID, BW_ID, DST_ID, ANMERKUNG, VNAM, FNAM, TELNR, EMAIL, PNR, DVERNR, CRUID, CHUID) VALUES
 ('100001', '001', 1, 1, 'Hof', 'Anna', 'Maier', '1201', 'anna.maier@example.org', '1001', '01', 1, 1),
 ('100001', '002', 1, 2, 'Garage', 'Karl', 'Huber', '1202', '', '1002', '01', 1, 1);
INSERT INTO T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN (ERHEBUNGSID, QID, ANZAHL, KOSTEN, BESCHREIBUNG) VALUES
 (1, 1, 10, 25.50, 'Hof'), (2, 3, 2, 60.00, 'Garage');
INSERT INTO Z_PARKPLATZ (liegid, objekt_id, bw_id, dst_id, Anmerkung, per_vname, per_fname, per_pnr, per_dvernr, anzahl, kosten, kosten_beschr, anzahl3, kosten3, kosten_beschr3) VALUES
 ('100001', '001', 1, NULL, 'Import', 'Eva', 'Berger', '1003', '01', 4, 30.00, 'Hof', 1, 55.50, 'Garage');
