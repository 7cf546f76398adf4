-- Consignation: consignor 5001 (with e-mail) consigned three products in warehouse 5001; sale
-- documents 5001 and 5002 of March 2024 sold them (product 5001 twice at the same cost, so the
-- mail can group it). Consignor 5002 has a consigned card and a sale with a broken e-mail.
INSERT INTO refadr (adrid, adrorg, tiekejas, adremail, vad_email) VALUES
 (5001, 'UAB Konsignantas', 1, 'prekes@konsignantas.lt', 'vadovas@konsignantas.lt'),
 (5002, 'UAB Blogas Adresas', 1, 'blogas@@adresas', NULL);
INSERT INTO sandeliai (paid, pavad, stipas, sakt) VALUES (5001, 'Konsignacinis sandėlis', 1, 1);
INSERT INTO val (valid, valkod, valiuta, valdec) VALUES (5001, 'EUR', 'Euras', 'ct');
INSERT INTO pr_zodynas (pr_id, pr_pavad) VALUES (5001, 'Varžtas M8'), (5002, 'Veržlė M8'), (5003, 'Poveržlė "Plati"');
INSERT INTO goods_v (prid, pr_id, gvnt, g_kodas, tiek_kodas) VALUES
 (5001, 5001, 'vnt', 'K-5001', 'T-01'), (5002, 5002, 'vnt', 'K-5002', 'T-02'), (5003, 5003, 'kg', 'K-5003', '');
INSERT INTO sck (sckid, prid, paid, adrid, konsign, sckkaina) VALUES
 (5001, 5001, 5001, 5001, 1, 25000), (5002, 5002, 5001, 5001, 1, 12500), (5003, 5003, 5001, 5001, 1, 40000),
 (5004, 5001, 5001, 5002, 1, 30000);
INSERT INTO scn (scnid, paid, adrid, scnnr, scndat, valid, scntip) VALUES
 (5001, 5001, 1, 'PARD-5001', '2024-03-05', 5001, 'S'), (5002, 5001, 1, 'PARD-5002', '2024-03-12', 5001, 'S'),
 (5003, 5001, 1, 'PARD-5003', '2024-03-15', 5001, 'S');
INSERT INTO scd (scdid, scnid, sckid, scdkiek) VALUES
 (5001, 5001, 5001, 4), (5002, 5001, 5002, 10), (5003, 5002, 5001, 6), (5004, 5002, 5003, 2.5),
 (5005, 5003, 5004, 1);
