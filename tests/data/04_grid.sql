-- Report grid (ucDGV) tests: supplier 4001 with two orders to it and their lines.
INSERT INTO refadr (adrid, adrorg, tiekejas) VALUES (4001, 'UAB Tinklelis', 1);
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (4001, 'Varžtas M8'), (4002, 'Ąsotis'), (4003, 'Kabelis 3x2.5');
INSERT INTO goods_v (prid, pr_id, gvnt) VALUES (4001, 4001, 'vnt'), (4002, 4002, 'vnt'), (4003, 4003, 'm');
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g, terminas) VALUES
 (4001, 'T-4001', '2024-03-01', 'T', 4001, '2024-03-10'),
 (4002, 'T-4002', '2024-03-05', 'T', 4001, '2024-03-20');
INSERT INTO turuz (tid, uzid, prid, tkiek, paj_kiek, paj_dat) VALUES
 (4001, 4001, 4001, 100, 100, '2024-03-12'),
 (4002, 4001, 4002, 2.5, 0, NULL),
 (4003, 4002, 4003, 40, 10.25, '2024-03-15');
-- A rent delivery act to customer 4002 in March 2024 (FormRent's column dialogs).
INSERT INTO refadr (adrid, adrorg) VALUES (4002, 'UAB Nuomininkas');
INSERT INTO nuomos_kainos (prid, savikaina, savik_proc, svoris, nuomos_vnt) VALUES (4001, 200, 10, 1.5, 'vnt.');
INSERT INTO nuomos_aktai (akt_id, akt_nr, akt_tipas, akt_data, adrid, objektas) VALUES (4001, 'A-4001', 'I', '2024-03-05', 4002, 'Statyba');
INSERT INTO nuomos_akto_eil (id, akt_id, prid, kiekis) VALUES (4001, 4001, 4001, 10);
