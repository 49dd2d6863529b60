-- Demo data for the start: property 100001 with objects 001/002, versions 1 (Bestand) and 2 (Planung),
-- departments, persons, parking types, spaces with users, a drawing-element link and surveys.

INSERT INTO T_LIEGENSCHAFT (LIEGID, WIRTSCHAFTSKOERPER, STRASSE, HAUSNR, PLZ, ORT, ADRESSE, EIGENTUEMER) VALUES
 ('100001', 'Amtsgebäude Linz', 'Landstraße', '12', '4020', 'Linz', 'Landstraße 12, 4020 Linz', 'Land'),
 ('100002', 'Bezirkshaus Wels', 'Stadtplatz', '3', '4600', 'Wels', 'Stadtplatz 3, 4600 Wels', 'Miete');

INSERT INTO T_OBJEKT (LIEGID, OBJID, BEZ, OBJEKTTYP) VALUES
 ('100001', '001', 'Hauptgebäude', 'Bürogebäude'),
 ('100001', '002', 'Garage', 'Garage'),
 ('100002', '001', 'Bezirkshaus', 'Bürogebäude');

INSERT INTO T_FM_VERSION (ID, NAME, BESTAND, VERSION, RKV_ID, BER_ID) VALUES
 (1, 'Bestand', true, 1, '100001', 6),
 (2, 'Planung', false, 2, '100001', 6);
INSERT INTO T_FM_VERSION_RELATION (SRC_VERS_ID, DEST_VERS_ID, BER_ID) VALUES (1, 2, 6);

INSERT INTO T_FM_ABTEILUNG (ID, NAME, NAME_KURZ, NAME_LANG, KOPF, RKV_ID, FILTER_DSTNRK, FILTER_DSTNRZK, DIREKTION, CRUID, CRDAT, CHUID, CHDAT) VALUES
 (1, 'VW', 'VW', 'Verwaltung<BR>und Personal', 12, '100001-001-001', '''A1'',''A2''', '''A1''', 'Direktion Inneres', 1, localtimestamp, 1, localtimestamp),
 (2, 'TE', 'TE', 'Technik', 8, '100001-002-001', '''B1''', '''B1'',''B2''', 'Direktion Bau', 1, localtimestamp, 1, localtimestamp),
 (3, 'EDV', 'EDV', 'Informationstechnik', 5, '100001-001-002', '''C1''', '''C1''', 'Direktion Inneres', 1, localtimestamp, 1, localtimestamp);

-- department 2 is used by occupancy planning (cannot be deleted)
INSERT INTO T_FM_BELEGPERS (ABT_ID, PNR) VALUES (2, '1005');
INSERT INTO T_FM_BELEGFLAECHE (BELEG_ID, BER_ID, RKV_ID) VALUES (2, 1, '100001-002-001-001-001');

INSERT INTO T_FMS_PERSON (PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK, PERSTYPE, AUSDT, EXTERN) VALUES
 ('1001', '01', 'Maier', 'Anna', 'Maier, Anna', 'A1', 'A1', 10, NULL, false),
 ('1002', '01', 'Huber', 'Karl', 'Huber, Karl', 'A1', 'A1', 1, NULL, false),
 ('1003', '01', 'Berger', 'Eva', 'Berger, Eva', 'A2', 'A1', 10, NULL, false),
 ('1004', '01', 'Gruber', 'Franz', 'Gruber, Franz', 'A1', 'A1', 1, NULL, false),
 ('1005', '01', 'Wagner', 'Maria', 'Wagner, Maria', 'B1', 'B1', 1, NULL, false),
 ('1006', '01', 'Bauer', 'Peter', 'Bauer, Peter', 'B1', 'B2', 1, NULL, false),
 ('1007', '01', 'Schmid', 'Lisa', 'Schmid, Lisa', 'A1', 'A1', 1, localtimestamp - interval '30 days', false),
 ('1008', '01', 'Alt', 'Otto', 'Alt, Otto', 'A1', 'A1', 1, localtimestamp - interval '400 days', false),
 ('1009', '01', 'Steiner', 'Paul', 'Steiner, Paul', 'B9', 'B9', 10, NULL, false),
 ('9001', '00', 'Extern', 'Fritz', 'Extern, Fritz', NULL, NULL, 90, NULL, true);

UPDATE T_FMS_PERSON SET ABWVON = localtimestamp - interval '10 days', ABWBIS = localtimestamp + interval '60 days' WHERE PNR = '1003';

INSERT INTO T_telvz_vwMitarbeiterErw (ID, EMAIL, KLAPPE) VALUES
 (1001, 'anna.maier@example.org', '1201'),
 (1002, 'karl.huber@example.org', '1202'),
 (1003, 'eva.berger@example.org', '1203'),
 (1005, 'maria.wagner@example.org', '2101');

INSERT INTO T_FM_PARKPLATZTYP (ID, BEZ, RKV_ID) VALUES
 (1, 'PKW', '100001'), (2, 'Garage', '100001'), (3, 'Behindertenparkplatz', '100001'), (4, 'Motorrad', '100002');

-- spaces of version 1 (Bestand): 1 shared by Maier and Huber (linked to the drawing), 2 free, 3 Berger,
-- 4 Steiner (permanent space outside the department's filter), 6 a person no longer in the personnel data,
-- pool (0): Schmid and the external user; department 2: 10 Wagner, 11 free, pool Bauer
INSERT INTO T_FM_PARKPLATZ (ROW_ID, VERSION_ID, PNUM, ABT_ID, RKV_ID, UABTEILUNG, BEMERKUNG, PNR, DVERNR, FNAM, VNAM, IDENT, DSTNRK, DSTNRZK, KENNZ01, KENNZ02, KENNZ03, PFREI) VALUES
 (1, 1, 1, 1, '100001', 'Personal', NULL, '1001', '01', 'Maier', 'Anna', 'Maier, Anna', 'A1', 'A1', 'L', '123', 'AB', false),
 (2, 1, 1, 1, '100001', 'Buchhaltung', 'Teilzeit', '1002', '01', 'Huber', 'Karl', 'Huber, Karl', 'A1', 'A1', 'L', '456', 'CD', false),
 (3, 1, 2, 1, '100001', NULL, NULL, '', '', NULL, NULL, '*** FREI ***', NULL, NULL, NULL, NULL, NULL, true),
 (4, 1, 3, 1, '100001', 'Personal', NULL, '1003', '01', 'Berger', 'Eva', 'Berger, Eva', 'A2', 'A1', 'W', '77', 'X', false),
 (5, 1, 4, 1, '100001', NULL, 'Dauerstellplatz', '1009', '01', 'Steiner', 'Paul', 'Steiner, Paul', 'B9, B8', 'B9', NULL, NULL, NULL, false),
 (6, 1, 6, 1, '100001', NULL, NULL, '1099', '01', 'Fuchs', 'Rudi', 'Fuchs, Rudi', 'A1', 'A1', NULL, NULL, NULL, false),
 (7, 1, 0, 1, '100001', 'Personal', NULL, '1007', '01', 'Schmid', 'Lisa', 'Schmid, Lisa', 'A1', 'A1', NULL, NULL, NULL, false),
 (8, 1, 0, 1, '100001', NULL, 'Extern', '9001', '00', 'Extern', 'Fritz', 'Extern, Fritz', NULL, NULL, NULL, NULL, NULL, false),
 (9, 1, 10, 2, '100001', 'Werkstatt', NULL, '1005', '01', 'Wagner', 'Maria', 'Wagner, Maria', 'B1', 'B1', 'WE', '12', 'Z', false),
 (10, 1, 11, 2, '100001', NULL, NULL, '', '', NULL, NULL, '*** FREI ***', NULL, NULL, NULL, NULL, NULL, true),
 (11, 1, 0, 2, '100001', NULL, NULL, '1006', '01', 'Bauer', 'Peter', 'Bauer, Peter', 'B1', 'B2', NULL, NULL, NULL, false),
 (12, 2, 1, 1, '100001', 'Personal', NULL, '1001', '01', 'Maier', 'Anna', 'Maier, Anna', 'A1', 'A1', 'L', '123', 'AB', false),
 (13, 2, 2, 1, '100001', NULL, NULL, '', '', NULL, NULL, '*** FREI ***', NULL, NULL, NULL, NULL, NULL, true),
 (14, 2, 0, 1, '100001', NULL, NULL, '1002', '01', 'Huber', 'Karl', 'Huber, Karl', 'A1', 'A1', NULL, NULL, NULL, false);

INSERT INTO T_FM_PARKPLATZ_STAMM (VERSION_ID, PNUM, TYP, BEZ) VALUES
 (1, 1, 1, 'P1'), (1, 2, 1, 'P2'), (1, 3, 2, 'G1'), (1, 4, 3, 'B1'), (1, 6, 1, 'P6'), (1, 10, 2, 'G10'), (1, 11, 1, 'P11'),
 (2, 1, 1, 'P1'), (2, 2, 2, 'G2');

INSERT INTO T_FM_PARKPLATZ_ZUWEISUNG (VERSION_ID, PNUM, RKV_ID, GEWERK_ID, CRUID, CRDAT) VALUES
 (1, 1, '100001-001-001-188-001', '188', 1, localtimestamp);

INSERT INTO QRR_PARKPLATZ (RKV_ID, BESCHRIFTUNG, OBERFLAECHENBELAG, NUTZUNG) VALUES
 ('100001-001-001-188-001', 'P1', 'Asphalt', 'PKW'),
 ('100001-001-001-188-002', 'P2', 'Asphalt', 'PKW'),
 ('100001-001-001-188-003', 'G1', 'Beton', 'Garage'),
 ('100001-001-001-188-004', 'B1', 'Asphalt', 'Behindertenparkplatz'),
 ('100001-001-001-188-005', 'P5', 'Schotter', 'Motorrad');

INSERT INTO T_FM_DIENSTSTELLE (ID, DNAME) VALUES (1, 'Bezirkshauptmannschaft Linz'), (2, 'Straßenmeisterei Wels'), (3, 'Agrarbezirksbehörde');

INSERT INTO T_FM_PARKPLATZERHEBUNG_QUALITAET (ID, QNAME) VALUES
 (1, 'Stellplatz im Freien'), (2, 'Stellplatz überdacht'), (3, 'Garagenplatz'), (4, 'Tiefgaragenplatz'), (5, 'Motorradstellplatz'), (6, 'Sonstiges');

INSERT INTO T_FM_PARKPLATZERHEBUNG (ID, LIEGID, OBJEKT_ID, BW_ID, DST_ID, ANMERKUNG, VNAM, FNAM, TELNR, EMAIL, PNR, DVERNR, CRUID, CRDAT, CHUID, CHDAT, END_DATE) VALUES
 (1, '100001', '001', 1, 1, 'Erhebung 2023' || chr(13) || chr(10) || 'Hof und Garage', 'Anna', 'Maier', '0732 1201', 'anna.maier@example.org', '1001', '01', 1, localtimestamp, 1, localtimestamp, NULL),
 (2, '100001', '000', 1, 2, 'Gesamte Liegenschaft', 'Karl', 'Huber', '0732 1202', 'karl.huber@example.org', '1002', '01', 1, localtimestamp, 1, localtimestamp, NULL),
 (3, '100001', '002', 1, NULL, 'Alte Erhebung', '', '', '', '', '1003', '01', 1, localtimestamp - interval '2 years', 1, localtimestamp - interval '1 year', localtimestamp - interval '1 year'),
 (4, '000000', '000', 1, NULL, 'Ohne Liegenschaft', 'Fritz', 'Extern', '', '', '', '', 1, localtimestamp, 1, localtimestamp, NULL);

INSERT INTO T_FM_PARKPLATZERHEBUNG_VERGEBUEHRUNGEN (ERHEBUNGSID, QID, ANZAHL, KOSTEN, BESCHREIBUNG, CRUID, CRDAT, CHUID, CHDAT) VALUES
 (1, 1, 10, 25.50, 'Hofparkplätze', 1, localtimestamp, 1, localtimestamp),
 (1, 3, 2, 60.00, 'Garage Nord', 1, localtimestamp, 1, localtimestamp),
 (2, 2, 5, 40.00, 'Carport', 1, localtimestamp, 1, localtimestamp),
 (3, 1, 8, 20.00, NULL, 1, localtimestamp, 1, localtimestamp);

INSERT INTO Z_PARKPLATZ (liegid, objekt_id, bw_id, dst_id, Anmerkung, per_vname, per_fname, per_tel, per_email, per_pnr, per_dvernr,
  anzahl, kosten, kosten_beschr, anzahl2, kosten2, kosten_beschr2, anzahl3, kosten3, kosten_beschr3) VALUES
 ('100001', '001', 1, 1, 'Import Hof', 'Eva', 'Berger', '0732 1203', 'eva.berger@example.org', '1003', '01', 4, 30.00, 'Hof', 0, 0, NULL, 1, 55.50, 'Garage'),
 ('100002', '001', 2, NULL, 'Import Wels', 'Maria', 'Wagner', '07242 2101', 'maria.wagner@example.org', '1005', '01', 0, 0, NULL, 3, 12.00, 'Überdacht', 0, 0, NULL);

-- the ids above were given explicitly; the sequences continue after them
DO $$ BEGIN
  PERFORM setval(pg_get_serial_sequence('t_fm_version', 'id'), 2);
  PERFORM setval(pg_get_serial_sequence('t_fm_abteilung', 'id'), 3);
  PERFORM setval(pg_get_serial_sequence('t_fm_parkplatztyp', 'id'), 4);
  PERFORM setval(pg_get_serial_sequence('t_fm_parkplatz', 'row_id'), 14);
  PERFORM setval(pg_get_serial_sequence('t_fm_dienststelle', 'id'), 3);
  PERFORM setval(pg_get_serial_sequence('t_fm_parkplatzerhebung', 'id'), 4);
END $$;
