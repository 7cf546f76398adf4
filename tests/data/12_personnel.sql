-- Personnel, payroll and the analysis tools: employees 12001-12003, customer 12001, projects
-- (orders) 12001-12002, towns, transport, pay categories K12-A / K12-B, worker category 12001,
-- time sheets of February 2024, customer orders of 2020 and recorded work for the analysis tools.
INSERT INTO par (par, par_pav) VALUES ('12001', 'Suvirintojas'), ('12002', 'Montuotoja'), ('12003', 'Meistras');
INSERT INTO dar (darid, useris, d_var, d_pav, paid, par, kategorija, d_tel, d_gim_data) VALUES
 (12001, 'antanas', 'Antanas', 'Kairys', 1, '12001', 'K12-A', '+37060012001', '1980-05-01'),
 (12002, 'birute', 'Birutė', 'Lapė', 1, '12002', 'K12-B', '+37060012002', '1990-07-15'),
 (12003, 'ceslovas', 'Česlovas', 'Mažeika', 1, '12003', NULL, '+37060012003', '1975-01-20');
INSERT INTO refadr (adrid, adrorg, sal_kodas, adradr) VALUES (12001, 'UAB Laivų remontas', 'LT', 'Uosto g. 1, Klaipėda');
INSERT INTO uzsakovai (adrid, username) VALUES (12001, 'UAB Laivų remontas');

-- Projects: order 12001 (Kairys responsible) and 12002, each with its project row.
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g, darid) VALUES
 (12001, 'P-12001', '2024-01-10', 'R', 12001, 12001),
 (12002, 'P-12002', '2024-01-20', 'R', 12001, 12003);
INSERT INTO uz_proj (proj_id, uzid, proj_pavad, verte, sut_dt, proj_pav, kategorija, proj_ppra, proj_ppab) VALUES
 (12001, 12001, 'Laivo korpuso remontas', 50000, '2024-01-10', 'Klaipėdos uostas', 'K12-A', '2024-03-01', '2024-04-30'),
 (12002, 12002, 'Krano montavimas', 20000, '2024-01-20', 'Molo g. 5', 'K12-B', '2024-05-01', '2024-05-31');

-- Employees planned for the projects: departure town, transport and trip.
INSERT INTO zod_miestai (id, miestas) VALUES (12001, 'Vilnius'), (12002, 'Kaunas');
INSERT INTO proj_transportas (id, pavad) VALUES (12001, 'Lėktuvas'), (12002, 'Autobusas');
INSERT INTO proj_darbuotojai (id, uzid, darid, darbo_pradzia, darbo_pabaiga, isvykimo_data, miestas_id, transp_id, reiso_nr, kom_pradzia, kom_pabaiga, apgyv_vieta, apgyv_adresas, apgyv_tel, bilieto_nr, marsrutas, reiso_laikas) VALUES
 (12001, 12001, 12001, '2024-03-04', '2024-03-29', '2024-03-03 08:00', 12001, 12001, 'BT12', '2024-03-03', '2024-03-30', 'Viešbutis Uostas', 'Uosto g. 3', '+37046000001', 'B-1', 'Vilnius–Palanga', '2024-03-03 08:00'),
 (12002, 12001, 12002, '2024-03-11', '2024-03-29', '2024-03-10 07:00', 12002, 12002, 'AB77', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL),
 (12003, 12002, 12003, '2024-05-02', '2024-05-30', '2024-05-01 09:00', 12001, 12002, 'AB78', NULL, NULL, NULL, NULL, NULL, NULL, NULL, NULL);

-- Pay: categories' rates, extra rates, taxes, the employees' month rates and their time sheet.
INSERT INTO kategoriju_ikainiai VALUES ('K12-A', 15, 17, 20, 22.5, 25, 5, 10), ('K12-B', 12, 13, 14, 18, 20, 4, 8);
INSERT INTO papildomi_ikainiai (ID, KompensacUzKilnDarba, KompensacijaUzKeliones, pavadinimas) VALUES (12001, 3.5, 0.3, 'Kilnojamas darbas');
INSERT INTO du_nustat_mokesc (id, kodas, pavadinimas, procentas, galioja_nuo) VALUES
 (12001, 'GPM', 'Gyventojų pajamų mokestis', 20, '2019-01-01'),
 (12002, 'VSD', 'Socialinis draudimas', 12.52, '2019-01-01'),
 (12003, 'PSD', 'Sveikatos draudimas', 6.98, '2019-01-01');
INSERT INTO proj_atlyg (id, darid, proj_id, metai, menuo, valandinis) VALUES (12001, 12001, 12001, 2024, 2, 12.5), (12002, 12002, 12001, 2024, 2, 10);
-- Kairys: 07:40-17:10 (8 h) and 08:00-16:20 (7 h); Lapė 07:00-15:00 (7 h).
INSERT INTO proj_valandos (id, dat, proj_id, darid, nuo, iki) VALUES
 (12001, '2024-02-05', 12001, 12001, '07:40', NULL),
 (12002, '2024-02-05', 12001, 12001, NULL, '17:10'),
 (12003, '2024-02-06', 12001, 12001, '08:00', '16:20'),
 (12004, '2024-02-05', 12001, 12002, '07:00', '15:00');
INSERT INTO darbo_laikas (id, data, uzid) VALUES (12001, '2024-02-05', 12001), (12002, '2024-02-07', 12002);

-- Worker category 12001: rate 11 from 2023, 12.5 from 2024; Kairys in it (no own rate).
INSERT INTO atl_norm (id, p_pav, tip) VALUES (12001, 'Suvirintojas K12', 'K');
INSERT INTO atl_norm_gal (id, nid, data_nuo, ga_no, darid) VALUES
 (12001, 12001, '2023-01-01', 11, NULL), (12002, 12001, '2024-01-01', 12.5, NULL), (12003, 12001, '2023-06-01', 0, 12001);

-- Agenda of Mažeika from today: planned on project 12002 for three days and a meeting tomorrow.
INSERT INTO proj_darbuotojai (id, uzid, darid, darbo_pradzia, darbo_pabaiga) VALUES (12004, 12002, 12003, CURDATE(), CURDATE() + INTERVAL 2 DAY);
INSERT INTO zod_veiksmai (veiksmas_id, veiksmas) VALUES (12001, 'Pasitarimas');
INSERT INTO crm_susitikimai (sus_id, sus_data, darid, adrid, veiksmas_id, pastaba) VALUES (12001, CURDATE() + INTERVAL 1 DAY + INTERVAL 10 HOUR, 12003, 12001, 12001, 'Sutarties pasirašymas');

-- Customer orders of January 2020 (two, 3 + 4 hulls) and February 2020 (one, 5 hulls), and the
-- recorded welding of hulls in March 2024.
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (12001, 'Valties korpusas'), (12002, 'Suvirinimas');
INSERT INTO goods_v (prid, pr_id, gvnt) VALUES (12001, 12001, 'vnt'), (12002, 12002, 'val');
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g) VALUES
 (12011, 'U-12011', '2020-01-10', 'U', 12001), (12012, 'U-12012', '2020-01-20', 'W', 12001), (12013, 'U-12013', '2020-02-05', 'U', 12001);
INSERT INTO turuz (tid, uzid, prid, tkiek) VALUES (12011, 12011, 12001, 3), (12012, 12012, 12001, 4), (12013, 12013, 12001, 5);
INSERT INTO work_efficiency (id, gaminio_id, operacijos_id, data, darbuotojo_id, pradzios_laikas, pabaigos_laikas, trukme, pagamintas_kiekis, sugadintas_kiekis) VALUES
 (12001, 12001, 12002, '2024-03-04', 12001, '08:00', '12:00', 240, 8, 0),
 (12002, 12001, 12002, '2024-03-05', 12001, '08:00', '10:00', 120, 4, 1),
 (12003, 12001, 12002, '2024-03-04', 12002, '08:00', '12:00', 240, 6, 2);
