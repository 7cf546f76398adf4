-- Projects: a customer, two workers, the project "Mokyklos renovacija" (order 9001) with
-- two estimates (orders 9011, 9012) with works 9001 and 9002 (done in March) and 9003 (not done), their components (labour, material, machine),
-- the plan and the acceptance of March 2024, the days worked, worker categories and machines.
INSERT INTO refadr (adrid, adrorg) VALUES (9001, 'UAB Statyba');
INSERT INTO uzsakovai (adrid, username) VALUES (9001, 'Statyba');
INSERT INTO dar (darid, useris, pswd, d_var, d_pav, paid, adminas) VALUES
 (9001, 'petras', 'x', 'Petras', 'Petraitis', 1, 0), (9002, 'ona', 'x', 'Ona', 'Onaitė', 1, 0);
INSERT INTO uz (uzid, uznum, uznum1, uzdat, uzpoz, akt, adrid_g, darid) VALUES
 (9001, 'P-9001', 0, '2024-01-02', 'R', 1, 9001, 9001),
 (9011, 'S-9011', 0, '2024-01-02', 'S', 1, 9001, 9001), (9012, 'S-9012', 0, '2024-01-02', 'S', 1, 9001, 9001);
INSERT INTO uz_proj (proj_id, uzid, proj_pavad, sut_dt, proj_ppra, proj_ppab, spalva) VALUES
 (9001, 9001, 'Mokyklos renovacija', '2024-03-05', '2024-01-01', '2099-12-31', 3381759);
INSERT INTO uz_proj_etap (etap_id, proj_id, uzid, etap_nr, etap_pavad, etap_f) VALUES
 (9001, 9001, 9011, 1, 'Stogas', '1.2;1.1;1.05'), (9002, 9001, 9012, 2, 'Fasadas', '');
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES
 (9001, 'Stogo dengimas'), (9002, 'Fasado dažymas'), (9003, 'Stogdengio darbas'), (9004, 'Čerpės'),
 (9005, 'Kranas'), (9006, 'Dažai'), (9007, 'Ekskavatorius'), (9008, 'Keltuvas'), (9009, 'Langų keitimas'), (9010, 'Langai');
INSERT INTO mech_grupes (id, pavad) VALUES (9001, 'Kėlimo mechanizmai'), (9002, 'Žemės darbų mechanizmai');
INSERT INTO goods_v (prid, pr_id, tipas, gvnt, g_kodas, grupe, gsavik) VALUES
 (9001, 9001, '2', 'm2', 'D-1', NULL, 0), (9002, 9002, '2', 'm2', 'D-2', NULL, 0), (9009, 9009, '2', 'vnt', 'D-3', NULL, 0),
 (9003, 9003, '2', 'žm.val.', 'DJ-1', NULL, 10), (9004, 9004, '1', 'vnt', 'M-1', NULL, 0.5),
 (9005, 9005, '3', 'maš.val.', 'KR-1', 9001, 30), (9006, 9006, '1', 'l', 'M-2', NULL, 3),
 (9007, 9007, '3', 'maš.val.', 'EK-1', 9002, 0), (9008, 9008, '3', 'maš.val.', 'KL-1', 9001, 0),
 (9010, 9010, '1', 'vnt', 'M-3', NULL, 80);
INSERT INTO turuz (tid, uzid, prid, tkiek, tkaina, sk_eil_nr, skyrius, gformule) VALUES
 (9001, 9011, 9001, 100, 19, 1, 'Stogo darbai', '0.5;0.1;0.4'),
 (9002, 9012, 9002, 200, 5, 1, 'Sienų darbai', ''), (9003, 9012, 9009, 10, 100, 1, 'Sienų darbai', '');
INSERT INTO uz_komp (id, tid, prid_k, gkkiek, gcent) VALUES
 (9001, 9001, 9003, 0.5, 12), (9002, 9001, 9004, 10, 0.8), (9003, 9001, 9005, 0.1, 40),
 (9004, 9002, 9003, 0.2, 12), (9005, 9002, 9006, 0.3, 4), (9006, 9003, 9010, 1, 100);
INSERT INTO turuz_menuo (id, tid, men, p_kiekis, atl_kiekis) VALUES
 (9001, 9001, '2024-03-01', 40, 30), (9002, 9002, '2024-03-01', 100, 0);
INSERT INTO turuz_diena (id, uzid, tid, diena, laikas, kiekis) VALUES
 (9001, 9011, 9001, '2024-03-05', 8, 20), (9002, 9011, 9001, '2024-03-06', 8, 15), (9003, 9012, 9002, '2024-03-05', 6, 50);
INSERT INTO turuz_diena_darb (id, td_id, darid, d_val, n_val) VALUES
 (9001, 9001, 9001, '08:00', '00:00'), (9002, 9001, 9002, '06:00', '02:00'), (9003, 9003, 9002, '06:00', '00:00'),
 (9004, 9002, 9001, '08:00', '00:00');
INSERT INTO turuz_savaite (id, tid, pirmad, plan, fakt) VALUES (9001, 9001, '2024-03-04', 40, 35), (9002, 9002, '2024-03-04', 100, 50);
INSERT INTO atl_norm (id, p_pav, tip) VALUES (9001, 'III kategorija', 'K');
INSERT INTO atl_norm_gal (id, nid, data_nuo, ga_no, darid) VALUES
 (9001, 9001, '2024-01-01', 10, NULL), (9002, 9001, '2024-01-01', 0, 9001), (9003, 9001, '2024-01-01', 12.5, 9002);
