-- Templates and documents (ids 10000-10999): an order with two lines and characteristics for the
-- offer, its template file on the FTP server, and an invoice with two lines.
INSERT INTO dar (darid, useris, d_var, d_pav, paid, sandeliai, adminas) VALUES (10001, 'ona', 'Ona', 'Onaitė', 1, '1', 0);
INSERT INTO refadr (adrid, adrorg, adrimk, adrpvmk, adradr, adrasm) VALUES
 (10001, 'UAB Pirkėjas', '300010001', 'LT100010001', 'Kauno g. 5, Kaunas', 'Petras Petraitis');
INSERT INTO val (valid, valkod, valiuta) VALUES (10001, 'EUR', 'Euras');
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (10001, 'Langas'), (10002, 'Durys');
INSERT INTO pr_zodynas_kalb (pr_id, kalba, pr_pavad, trump_apras) VALUES (10001, 'lt', 'Langas PVC', 'Plastikinis langas');
INSERT INTO goods_v (prid, pr_id, gvnt, neto, bruto) VALUES (10001, 10001, 'vnt', 10, 12), (10002, 10002, 'vnt', 20, 25);
INSERT INTO uz (uzid, uznum, uzdat, uzpoz, adrid_g, darid, paid) VALUES (10001, 'P-10001', '2026-03-02', 'U', 10001, 10001, 1);
INSERT INTO turuz (tid, uzid, prid, tkiek, tkaina, tnuol, tpvm, ttipas) VALUES
 (10001, 10001, 10001, 2, 100, 10, 21, 0), (10002, 10001, 10002, 1, 50, 0, 21, 0);
INSERT INTO prek_charakteristikos (ch_id, kalba, pavad, trump_pavad) VALUES (10001, 'lt', 'Spalva', 'Sp.'), (10002, 'lt', 'Stiklas', 'St.');
INSERT INTO turuz_charakt (id, tid, ch_id, reiksme, kaina) VALUES (10001, 10001, 10001, 'Balta', 5), (10002, 10001, 10002, 'Dvigubas', 15);
INSERT INTO sablonai (sab_id, uzpoz, pavad, failas) VALUES (10001, 'U', 'Pasiūlymas', 'pasiulymas10.docx');
INSERT INTO scn (scnid, paid, adrid, scnnr, scndat, valid, scntip) VALUES (10001, 1, 10001, 'SF-10001', '2026-03-05', 10001, 'S');
INSERT INTO sck (sckid, prid, paid) VALUES (10001, 10001, 1), (10002, 10002, 1);
INSERT INTO scd (scdid, scnid, sckid, scdkiek, sckprice, sckcen, scdpvm) VALUES
 (10001, 10001, 10001, 2, 1000000, 2000000, 21), (10002, 10001, 10002, 1, 500000, 500000, 21);
