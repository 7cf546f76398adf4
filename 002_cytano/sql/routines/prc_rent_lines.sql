-- Helper of the rent reports (FormRent, BillReport): fills the session's temporary table
-- tmp_rent_lines with the rent act lines dated up to p_to that pass the filters, each with its
-- product's rent terms (month rent = prime cost x % / 100, day rent = month rent / days of the
-- period p_from..p_to) and whether its customer has a rent contract in the period.
-- Filters ('' or NULL = any): p_adrid customer (-1 = all), p_uznum order number or id, p_aktnum
-- act number, p_pav product name, p_kodas product code, p_objekt object (parts match);
-- p_contract 1 leaves out customers with a contract, 2 those without.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_rent_lines //
CREATE PROCEDURE prc_rent_lines(IN p_adrid VARCHAR(20), IN p_from DATE, IN p_to DATE, IN p_uznum VARCHAR(100),
  IN p_aktnum VARCHAR(100), IN p_pav VARCHAR(255), IN p_kodas VARCHAR(100), IN p_objekt VARCHAR(255), IN p_contract INT)
BEGIN
  DECLARE v_days INT DEFAULT DATEDIFF(p_to, p_from) + 1;
  DROP TEMPORARY TABLE IF EXISTS tmp_rent_lines;
  CREATE TEMPORARY TABLE tmp_rent_lines AS
  SELECT x.*,
    ROUND(x.savikaina * x.savik_proc / 100, 4) AS men_nuoma,
    ROUND(x.savikaina * x.savik_proc / 100 / v_days, 6) AS dienos_nuoma,
    (x.akt_data < p_from) AS pries,
    (x.akt_data >= p_from) AS laikotarpyje,
    DATEDIFF(p_to, x.akt_data) + 1 AS iki_pabaigos
  FROM (
    SELECT a.adrid, IFNULL(a.uzid, 0) AS uzid, a.objektas, e.prid, a.akt_id, a.akt_nr, a.akt_tipas, a.akt_data,
      e.kiekis, e.nemok_dienos,
      IFNULL(k.savikaina, 0) AS savikaina, IFNULL(k.savik_proc, 0) AS savik_proc,
      IFNULL(k.svoris, 0) AS svoris, IFNULL(k.nuomos_vnt, '') AS nuomos_vnt,
      COALESCE(NULLIF(TRIM(r.adrorg), ''), c.username, '') AS klientas,
      IF(u.uzid IS NULL, '', fnc_get_order_number(u.uzid, u.uznum, u.uzid)) AS uz_nr,
      DATE(u.uzdat) AS uz_data,
      IFNULL(z.pr_pavad, '') AS pavad,
      EXISTS (SELECT 1 FROM nuomos_sutartys s WHERE s.adrid = a.adrid AND s.del_date IS NULL
              AND s.sut_data <= p_to AND (s.galioja_iki IS NULL OR s.galioja_iki >= p_from)) AS sutartis
    FROM nuomos_akto_eil e
    JOIN nuomos_aktai a ON a.akt_id = e.akt_id
    LEFT JOIN nuomos_kainos k ON k.prid = e.prid
    LEFT JOIN goods_v g ON g.prid = e.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
    LEFT JOIN refadr r ON r.adrid = a.adrid
    LEFT JOIN uzsakovai c ON c.adrid = a.adrid
    LEFT JOIN uz u ON u.uzid = a.uzid
    WHERE a.del_date IS NULL AND a.akt_data <= p_to AND a.akt_tipas IN ('I', 'G')
      AND (IFNULL(TRIM(p_adrid), '') IN ('', '-1') OR a.adrid = TRIM(p_adrid))
      AND (IFNULL(TRIM(p_uznum), '') = '' OR u.uznum LIKE CONCAT('%', TRIM(p_uznum), '%') OR CAST(a.uzid AS CHAR) = TRIM(p_uznum))
      AND (IFNULL(TRIM(p_aktnum), '') = '' OR a.akt_nr LIKE CONCAT('%', TRIM(p_aktnum), '%'))
      AND (IFNULL(TRIM(p_pav), '') = '' OR z.pr_pavad LIKE CONCAT('%', TRIM(p_pav), '%'))
      AND (IFNULL(TRIM(p_kodas), '') = '' OR CAST(e.prid AS CHAR) LIKE CONCAT(TRIM(p_kodas), '%'))
      AND (IFNULL(TRIM(p_objekt), '') = '' OR a.objektas LIKE CONCAT('%', TRIM(p_objekt), '%'))
  ) x
  WHERE (IFNULL(p_contract, 0) & 1 = 0 OR NOT x.sutartis)
    AND (IFNULL(p_contract, 0) & 2 = 0 OR x.sutartis);
END //
DELIMITER ;
