-- Warehouse reports (ids 6000-6999): a catalogue branch, two products, partners in Germany,
-- Latvia, Lithuania and Norway, a warehouse with its documents of March 2024 (receipts, sales,
-- returns both ways, one deleted sale, one sale of April) and a bunker with stock.
INSERT INTO pg_seima (pgs_id, parent_id, kodas, pavad, eil_nr) VALUES
 (6001, NULL, 'T6', 'T6 Baldai', 6001), (6002, 6001, 'T6K', 'T6 Kėdės', 1), (6003, 6001, 'T6S', 'T6 Stalai', 2);
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (6001, 'Kėdė ąžuolinė'), (6002, 'Stalas pušinis');
INSERT INTO refadr (adrid, adrorg, adrimk, adrpvmk, sal_kodas) VALUES
 (6001, 'Möbel GmbH', 'HRB6001', 'DE600100001', 'DE'), (6002, 'SIA Koks', '40006002', 'LV40006002', 'LV'),
 (6003, 'UAB Vietinis', '306003', 'LT306003', 'LT'), (6004, 'Norsk AS', 'NO6004', 'NO6004', 'NO'),
 (6005, 'UAB Gamintojas', '306005', 'LT306005', 'LT');
INSERT INTO goods_v (prid, pr_id, tipas, gvnt, neto, bruto, pakavimas, gamintojas, g_kodas, gsavik, pgs_id, kpn_kodas, pap_vnt, kilm_salis) VALUES
 (6001, 6001, '1', 'vnt', 5, 6, 'Dėžė', 6005, 'T6-KED', 20, 6002, '94016100', 'p/st', 'PL'),
 (6002, 6002, '3', 'vnt', 20, 22.5, 'Plėvelė', NULL, 'T6-STL', 50, 6003, '94036010', '', 'LT');
INSERT INTO sandeliai (paid, pavad, stipas, sakt, apskritis) VALUES (6001, 'T6 sandėlis', 1, 1, 'VLN'), (6002, 'T6 bunkeris', 1, 1, NULL);
-- Stock cards: unit cost in ten-thousandths.
INSERT INTO sck (sckid, prid, paid, adrid, sckkaina) VALUES
 (6001, 6001, 6001, 6001, 200000), (6002, 6002, 6001, 6001, 500000), (6003, 6002, 6001, 6002, 500000),
 (6004, 6001, 6002, NULL, 200000), (6005, 6002, 6002, NULL, 500000);
INSERT INTO scn (scnid, paid, adrid, scnnr, scndat, scnopdat, scntip, sandoris, transp_rusis, prist_salygos, del_date) VALUES
 (6001, 6001, 6001, 'T6-P1', '2024-02-15', NULL, 'P', '11', '3', 'FCA', NULL),
 (6002, 6001, 6001, 'T6-S1', '2024-03-05', NULL, 'S', '11', '3', 'EXW', NULL),
 (6003, 6001, 6002, 'T6-GT1', '2024-03-10', NULL, 'GT', '21', '3', 'DAP', NULL),
 (6004, 6001, 6003, 'T6-S2', '2024-03-12', NULL, 'S', '11', '3', 'EXW', NULL),
 (6005, 6001, 6004, 'T6-S3', '2024-03-14', NULL, 'S', '11', '1', 'EXW', NULL),
 (6006, 6001, 6002, 'T6-P2', '2024-03-03', NULL, 'P', '11', '3', 'DAP', NULL),
 (6007, 6001, 6001, 'T6-GP1', '2024-03-20', NULL, 'GP', '21', '3', 'EXW', NULL),
 (6008, 6001, 6001, 'T6-S4', '2024-03-06', NULL, 'S', '11', '3', 'EXW', '2024-03-07 10:00:00'),
 (6009, 6001, 6001, 'T6-S5', '2024-04-02', NULL, 'S', '11', '3', 'EXW', NULL),
 (6010, 6002, NULL, 'T6-P3', '2024-03-01', NULL, 'P', NULL, NULL, NULL, NULL);
-- Lines: sckcen is the line value in ten-thousandths; scdvieta the shelf place (rack-shelf-place).
INSERT INTO scd (scdid, scnid, sckid, scdkiek, sckprice, sckcen, scdvieta) VALUES
 (6001, 6001, 6001, 10, 200000, 2000000, 'B-4-1'), (6002, 6001, 6002, 4, 500000, 2000000, 'C-2-3'),
 (6003, 6002, 6001, 3, 350000, 1050000, 'B-4-1'), (6004, 6002, 6002, 1, 805000, 805000, 'C-2-3'),
 (6005, 6003, 6001, 1, 200000, 200000, 'B-4-1'),
 (6006, 6004, 6001, 2, 250000, 500000, 'B-4-1'),
 (6007, 6005, 6002, 1, 900000, 900000, 'C-2-3'),
 (6008, 6006, 6003, 2, 500000, 1000000, 'C-3-1'),
 (6009, 6007, 6001, 1, 350000, 350000, 'B-4-1'),
 (6010, 6008, 6001, 1, 350000, 350000, 'B-4-1'),
 (6011, 6009, 6001, 1, 350000, 350000, 'B-4-1'),
 (6012, 6010, 6004, 7.5, 200000, 1500000, ''), (6013, 6010, 6005, 2, 500000, 1000000, '');
