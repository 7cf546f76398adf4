-- Rent and bookkeeping, ids 11000-11999. Rent in March 2019: customer 11001 (with a
-- rent contract) holds 10 scaffolds from February, gets 20 m2 of formwork on 03-11 and returns 4
-- scaffolds on 03-21; customer 11002 (no contract) gets 5 scaffolds on 03-01.
INSERT INTO refadr (adrid, adrorg, adrimk) VALUES (11001, 'UAB Statybų nuoma', '311000001'), (11002, 'UAB Be sutarties', '311000002');
INSERT INTO uzsakovai (adrid, username) VALUES (11001, 'Statybų nuoma'), (11002, 'Be sutarties');
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (11001, 'Pastoliai'), (11002, 'Klojiniai');
INSERT INTO goods_v (prid, pr_id, gvnt) VALUES (11001, 11001, 'vnt.'), (11002, 11002, 'm2');
INSERT INTO nuomos_kainos (prid, savikaina, savik_proc, svoris, nuomos_vnt) VALUES
 (11001, 100, 10, 12.5, 'vnt.'), (11002, 50, 20, 5, 'm2');
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g) VALUES (11001, 'NU-11001', '2019-02-01', 'U', 11001);
INSERT INTO nuomos_sutartys (sut_id, adrid, sut_nr, sut_data) VALUES (11001, 11001, 'S-11001', '2018-01-01');
INSERT INTO nuomos_aktai (akt_id, akt_nr, akt_tipas, akt_data, adrid, uzid, objektas) VALUES
 (11001, 'A-11001', 'I', '2019-02-10', 11001, 11001, 'Vilnius, Gedimino pr. 1'),
 (11002, 'A-11002', 'I', '2019-03-11', 11001, 11001, 'Vilnius, Gedimino pr. 1'),
 (11003, 'G-11003', 'G', '2019-03-21', 11001, 11001, 'Vilnius, Gedimino pr. 1'),
 (11004, 'A-11004', 'I', '2019-03-01', 11002, NULL, 'Kaunas, Laisvės al. 2');
INSERT INTO nuomos_akto_eil (id, akt_id, prid, kiekis, nemok_dienos) VALUES
 (11001, 11001, 11001, 10, 0), (11002, 11002, 11002, 20, 2), (11003, 11003, 11001, 4, 0), (11004, 11004, 11001, 5, 0);

-- Bookkeeping in March 2019: accounts 11010 (bank), 11020 (customers), 11030 (sales), in EUR and USD.
INSERT INTO bu_saskaitos (sask_kodas, pavad) VALUES ('11010', 'Bankas'), ('11020', 'Pirkėjų skolos'), ('11030', 'Pardavimo pajamos');
INSERT INTO bu_operacijos (oper_kodas, pavad) VALUES ('11P', 'Pardavimas'), ('11M', 'Mokėjimas');
INSERT INTO val (valid, valkod, valiuta) VALUES (11001, 'EUR', 'Euras'), (11002, 'USD', 'JAV doleris');
INSERT INTO bu_did_kn (dk_id, dk_data, dk_doknr, dk_oper, adrid, padzid, valid, dk_kursas, dk_debetas, dk_kreditas, dk_suma, dk_suma_val, dk_aprasas) VALUES
 (11001, '2019-02-20', 'S-11001', '11P', 11001, 1, 11001, 1, '11020', '11030', 50, 50, 'Vasario nuoma'),
 (11002, '2019-03-05', 'S-11002', '11P', 11001, 1, 11001, 1, '11020', '11030', 200, 200, 'Kovo nuoma'),
 (11003, '2019-03-05', 'S-11003', '11P', 11002, 1, 11002, 0.9, '11020', '11030', 90, 100, 'Kovo nuoma USD'),
 (11004, '2019-03-15', 'M-11004', '11M', 11001, 1, 11001, 1, '11010', '11020', 120, 120, 'Apmokėjimas');
