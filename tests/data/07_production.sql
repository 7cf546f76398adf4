-- Production: a job group with two work centres, the operation workflow (OVES) with three
-- operations and two machines, one customer order of two products with work recorded on it, a
-- supplier receipt of those products for the order, their bill of materials, and password 8 that
-- guards saving the capacities. Dates are relative to today, as the forms' default periods are.
INSERT INTO slaptazodziai (nr, pswd, pastaba) VALUES (8, 'Gamyba8', 'Gamybinių pajėgumų keitimas');

INSERT INTO gam_grupes (pg_id, pavad, eil_nr) VALUES (7001, 'Baldų cechas', 7001);
INSERT INTO gam_pogrupiai (pr_id, pg_id, pavad, eil_nr, pajegumas) VALUES
 (7001, 7001, '1.1 Pjovimas', 1, 100), (7002, 7001, '1.2 Dažymas', 2, 80);

INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES
 (7001, 'Stalas ąžuolinis'), (7002, 'Kėdė ąžuolinė'), (7003, 'Ąžuolo plokštė'), (7004, 'Aliejus');
INSERT INTO pg_seima (pgs_id, parent_id, kodas, pavad, eil_nr) VALUES
 (7010, NULL, 'OVES', 'Operacijų eiga', 7010),
 (7011, 7010, 'PJ', 'Pjovimas', 1), (7012, 7010, 'DA', 'Dažymas', 2), (7013, 7010, 'SU', 'Surinkimas', 3),
 (7020, NULL, 'BALD', 'Baldai', 7020), (7021, NULL, 'MED', 'Medžiagos', 7021);
INSERT INTO goods_v (prid, pr_id, tipas, gvnt, g_kodas, gsavik, gkaina, gkaina_d1, pgs_id) VALUES
 (7001, 7001, '1', 'vnt', 'ST-7001', 60, 121, 96.8, 7020),
 (7002, 7002, '1', 'vnt', 'KD-7002', 20, 48.4, 36.3, 7020),
 (7003, 7003, '3', 'm2', 'PL-7003', 30, 50, 45, 7021),
 (7004, 7004, '3', 'l', 'AL-7004', 8, 12, 10, 7021);
INSERT INTO gam_normos (prid, pr_id, vienetai) VALUES (7001, 7001, 2), (7001, 7002, 1.5), (7002, 7001, 1);
INSERT INTO gam_detales (id, prid, detale, det_kiekis, prid_m, sanaudos) VALUES
 (7001, 7001, 'Stalviršis', 1, 7003, 1.5), (7002, 7001, 'Koja', 4, 7003, 0.25), (7003, 7001, 'Apdaila', 1, 7004, 0.5);

INSERT INTO refadr (adrid, adrorg, adrimk, sal_kodas, tiekejas) VALUES
 (7001, 'UAB Baldų namai', '307000001', 'LT', 0), (7002, 'UAB Medienos tiekimas', '307000002', 'LT', 1),
 (7003, 'UAB Aliejai', '307000003', 'LT', 1);
INSERT INTO uzsakovai (adrid, username) VALUES (7001, 'UAB Baldų namai');
INSERT INTO sandeliai (paid, pavad, stipas, sakt) VALUES (7001, 'Gamybos sandėlis', 3, 1);
INSERT INTO val (valid, valkod, valiuta) VALUES (7001, 'EUR', 'Euras');

INSERT INTO uz (uzid, uznum, uzdat, uzpoz, akt, adrid_g, darid, paid, terminas, gam_terminas) VALUES
 (7001, 'GAM-7001', CURDATE() - INTERVAL 5 DAY, 'U', 1, 7001, 1, 7001, CURDATE() + INTERVAL 14 DAY, CURDATE() + INTERVAL 7 DAY);
INSERT INTO turuz (tid, uzid, prid, tkiek, paj_kiek) VALUES (7001, 7001, 7001, 10, 0), (7002, 7001, 7002, 4, 0);

INSERT INTO stakles (stid, pavad, inv_nr, chid) VALUES (7001, 'Formatinis pjūklas', 'INV-7001', 7011), (7002, 'Dažymo kamera', 'INV-7002', 7012);
-- Cutting done in full on both lines (14 / 14), painting begun on the tables (3 / 14), assembly not.
INSERT INTO an_darb (id, uzid, tid, chid, stid, darid, data, kiekis, laikas) VALUES
 (7001, 7001, 7001, 7011, 7001, 1, CURDATE() - INTERVAL 3 DAY, 10, 5),
 (7002, 7001, 7002, 7011, 7001, 1, CURDATE() - INTERVAL 2 DAY, 4, 2),
 (7003, 7001, 7001, 7012, 7002, 1, CURDATE() - INTERVAL 1 DAY, 3, 1.5);

-- Receipts of the order's products: tables from one supplier into the workshop, chairs from
-- another into the central warehouse. sckcen is the line value × 10000.
INSERT INTO sck (sckid, prid, paid, adrid, uzid) VALUES (7001, 7001, 7001, 7002, 7001), (7002, 7002, 1, 7003, 7001);
INSERT INTO scn (scnid, paid, adrid, scnnr, scndat, valid, scntip, scnopdat, darid) VALUES
 (7001, 7001, 7002, 'PAJ-7001', CURDATE() - INTERVAL 4 DAY, 7001, 'P', CURDATE() - INTERVAL 4 DAY, 1),
 (7002, 1, 7003, 'PAJ-7002', CURDATE() - INTERVAL 4 DAY, 7001, 'P', CURDATE() - INTERVAL 4 DAY, 1);
INSERT INTO scd (scdid, scnid, sckid, scdkiek, sckprice, sckcen, scdpvm) VALUES
 (7001, 7001, 7001, 10, 600000, 6000000, 21), (7002, 7002, 7002, 4, 200000, 800000, 21);
