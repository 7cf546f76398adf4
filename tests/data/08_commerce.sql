-- Commerce, supply and CRM reports: employees 8001-8002, workshop 8001, customers 8001 and 8004,
-- suppliers 8002-8003, products 8001-8002; dates are counted from today.
INSERT INTO dar (darid, useris, d_var, d_pav, paid) VALUES (8001, 'petras', 'Petras', 'Petraitis', 1), (8002, 'ona', 'Ona', 'Onaitytė', 1);
INSERT INTO sandeliai (paid, pavad, stipas, sakt) VALUES (8001, 'Cechas Nr. 8', 3, 1);
INSERT INTO zod_svarba (mz_id, svarba) VALUES (8001, 'Labai svarbus');
INSERT INTO refadr (adrid, adrorg, sal_kodas, tiekejas) VALUES
 (8001, 'UAB Pirkėjas', 'LT', 0), (8002, 'UAB Tiekėjas Alfa', 'LT', 1), (8003, 'UAB Tiekėjas Beta', 'LV', 1), (8004, 'UAB Konkursų Užsakovas', 'LT', 0);
INSERT INTO uzsakovai (adrid, username, mz_id) VALUES (8001, 'UAB Pirkėjas', 8001), (8004, 'UAB Konkursų Užsakovas', NULL);
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (8001, 'Spinta ąžuolinė'), (8002, 'Stalas');
INSERT INTO goods_v (prid, pr_id, gvnt) VALUES (8001, 8001, 'vnt'), (8002, 8002, 'vnt');

-- Customer orders of Petraitis in workshop 8001: 8001 delivered late, 8002 not yet due (primary
-- term), 8003 not yet due (production term only), 8004 ordered 60 days ago and overdue.
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g, darid, paid, terminas, gam_terminas) VALUES
 (8001, 'U-8001', CURDATE() - INTERVAL 20 DAY, 'U', 8001, 8001, 8001, CURDATE() - INTERVAL 10 DAY, CURDATE() - INTERVAL 12 DAY),
 (8002, 'U-8002', CURDATE() - INTERVAL 15 DAY, 'W', 8001, 8001, 8001, CURDATE() + INTERVAL 10 DAY, NULL),
 (8003, 'U-8003', CURDATE() - INTERVAL 10 DAY, 'U', 8001, 8001, 8001, NULL, CURDATE() + INTERVAL 5 DAY),
 (8004, 'U-8004', CURDATE() - INTERVAL 60 DAY, 'U', 8001, 8001, 8001, CURDATE() - INTERVAL 50 DAY, NULL);
INSERT INTO turuz (tid, uzid, prid, tkiek, paj_kiek, paj_dat) VALUES
 (8001, 8001, 8001, 2, 2, CURDATE() - INTERVAL 5 DAY),
 (8002, 8001, 8002, 4, 4, CURDATE() - INTERVAL 6 DAY),
 (8003, 8002, 8001, 1, 0, NULL),
 (8004, 8003, 8002, 3, 1, CURDATE() - INTERVAL 2 DAY),
 (8005, 8004, 8001, 5, 0, NULL);

-- Orders to suppliers: 8011 to Alfa 20 days ago (one line received late, one partly), 8012 to
-- Beta 60 days ago, received 40 days ago.
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g, terminas) VALUES
 (8011, 'T-8011', CURDATE() - INTERVAL 20 DAY, 'T', 8002, CURDATE() - INTERVAL 10 DAY),
 (8012, 'T-8012', CURDATE() - INTERVAL 60 DAY, 'T', 8003, CURDATE() - INTERVAL 45 DAY);
INSERT INTO turuz (tid, uzid, prid, tkiek, paj_kiek, paj_dat) VALUES
 (8011, 8011, 8001, 10, 10, CURDATE() - INTERVAL 5 DAY),
 (8012, 8011, 8002, 5, 2, CURDATE() - INTERVAL 3 DAY),
 (8013, 8012, 8001, 4, 4, CURDATE() - INTERVAL 40 DAY);

-- Meeting plan: towns in two regions of LT; Petraitis meets UAB Pirkėjas three times.
INSERT INTO salis_rajonai (raj_id, sal_kodas, raj_pavad) VALUES (8001, 'LT', 'Aštuntasis kraštas'), (8002, 'LT', 'Aštuntoji žemė');
INSERT INTO zod_miestai (id, miestas, raj_id) VALUES (8001, 'Aštuonmiestis', 8001), (8002, 'Aštuonkaimis', 8002);
INSERT INTO zod_veiksmai (veiksmas_id, veiksmas) VALUES (8001, 'Pristatymas'), (8002, 'Derybos');
INSERT INTO crm_susitikimai (sus_id, sus_data, darid, adrid, veiksmas_id, miestas_id, pastaba) VALUES
 (8001, CURDATE() - INTERVAL 2 DAY + INTERVAL 10 HOUR, 8001, 8001, 8001, 8001, 'Katalogas'),
 (8002, CURDATE() - INTERVAL 1 DAY + INTERVAL 14 HOUR, 8001, 8001, 8002, 8002, 'Kainos'),
 (8003, CURDATE() - INTERVAL 40 DAY, 8001, 8001, 8001, 8001, 'Senas');

-- Tenders of UAB Konkursų Užsakovas: 8021 an offer (Pasiūlymas) due in 10 days, sold by
-- Petraitis, once Naujas; 8022 won (Laimėtas) due in 40 days, sold by Onaitytė.
INSERT INTO zod_paslauga (zp_id, zp_pav) VALUES (8001, 'Renovacija');
INSERT INTO zod_rinka (zr_id, zr_pav) VALUES (8001, 'Viešasis sektorius');
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g, patv, uz_eil, pastaba) VALUES
 (8021, 'Z-8021', CURDATE() - INTERVAL 30 DAY, 'Z', 8004, CURDATE() + INTERVAL 10 DAY, 2, 'Skubu'),
 (8022, 'Z-8022', CURDATE() - INTERVAL 30 DAY, 'Z', 8004, CURDATE() + INTERVAL 40 DAY, 3, NULL);
INSERT INTO uz_proj (proj_id, uzid, proj_pavad, verte, p_darid, zp_id, raj_id, zr_id, tikim) VALUES
 (8021, 8021, 'Mokyklos renovacija', 120000.50, 8001, 8001, 8001, 8001, '50%'),
 (8022, 8022, 'Tilto statyba', 80000, 8002, 8001, 8002, 8001, '90%');
INSERT INTO uz_konkurs_bus (id, uzid, bus, laikas) VALUES (8021, 8021, 1, CURDATE() - INTERVAL 5 DAY + INTERVAL 9 HOUR);
