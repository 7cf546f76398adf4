-- Helper of the rent reports: from tmp_rent_lines (prc_rent_lines) fills the temporary table
-- tmp_rent_keys with one row per customer, order, object and product (p_by_customer = 1: per
-- customer) and the period p_from..p_to: start balance (deliveries less returns before the
-- period), deliveries and returns in the period, end balance and the rent. The rent charges the
-- start balance for every day of the period and a delivery from its day to the period's end; it
-- deducts a delivery's fee-free days and, for a return, the days after it to the period's end
-- plus its fee-free days. Rental fee = rent - deductions. Rows with no balance and no movement
-- are left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_rent_keys //
CREATE PROCEDURE prc_rent_keys(IN p_from DATE, IN p_to DATE, IN p_by_customer TINYINT)
BEGIN
  DECLARE v_days INT DEFAULT DATEDIFF(p_to, p_from) + 1;
  DROP TEMPORARY TABLE IF EXISTS tmp_rent_keys;
  CREATE TEMPORARY TABLE tmp_rent_keys AS
  SELECT y.*,
    y.qs + y.qd - y.qr AS qe,
    y.qs_savik + y.qd_savik - y.qr_savik AS qe_savik,
    y.qs_svoris + y.qd_svoris - y.qr_svoris AS qe_svoris
  FROM (
    SELECT l.adrid, MAX(l.klientas) AS klientas, MAX(l.sutartis) AS sutartis,
      IF(p_by_customer = 1, 0, l.uzid) AS uzid, IF(p_by_customer = 1, '', l.objektas) AS objektas,
      IF(p_by_customer = 1, 0, l.prid) AS prid,
      MAX(l.uz_nr) AS uz_nr, MAX(l.uz_data) AS uz_data, MAX(l.pavad) AS pavad, MAX(l.nuomos_vnt) AS nuomos_vnt,
      MAX(l.savikaina) AS savikaina, MAX(l.savik_proc) AS savik_proc, MAX(l.men_nuoma) AS men_nuoma,
      MAX(l.dienos_nuoma) AS dienos_nuoma, MAX(l.svoris) AS svoris,
      GROUP_CONCAT(DISTINCT IF(l.akt_tipas = 'I', l.akt_nr, NULL) ORDER BY l.akt_data SEPARATOR ', ') AS aktai,
      MIN(IF(l.akt_tipas = 'I', l.akt_data, NULL)) AS pradzia,
      SUM(IF(l.pries, IF(l.akt_tipas = 'I', l.kiekis, -l.kiekis), 0)) AS qs,
      SUM(IF(l.pries, IF(l.akt_tipas = 'I', l.kiekis, -l.kiekis) * l.savikaina, 0)) AS qs_savik,
      SUM(IF(l.pries, IF(l.akt_tipas = 'I', l.kiekis, -l.kiekis) * l.svoris, 0)) AS qs_svoris,
      SUM(IF(l.pries, IF(l.akt_tipas = 'I', l.kiekis, -l.kiekis) * l.dienos_nuoma * v_days, 0)) AS qs_nuoma,
      GROUP_CONCAT(DISTINCT IF(l.laikotarpyje AND l.akt_tipas = 'I', l.akt_nr, NULL) ORDER BY l.akt_data SEPARATOR ', ') AS d_aktai,
      GROUP_CONCAT(DISTINCT IF(l.laikotarpyje AND l.akt_tipas = 'I', DATE_FORMAT(l.akt_data, '%Y-%m-%d'), NULL) ORDER BY l.akt_data SEPARATOR ', ') AS d_datos,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'I', l.kiekis, 0)) AS qd,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'I', l.kiekis * l.savikaina, 0)) AS qd_savik,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'I', l.kiekis * l.svoris, 0)) AS qd_svoris,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'I', l.kiekis * l.dienos_nuoma * l.iki_pabaigos, 0)) AS d_nuoma,
      CAST(SUM(IF(l.laikotarpyje AND l.akt_tipas = 'I', l.nemok_dienos, 0)) AS SIGNED) AS d_nemok,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'I', l.kiekis * l.dienos_nuoma * LEAST(l.nemok_dienos, l.iki_pabaigos), 0)) AS d_isskaita,
      GROUP_CONCAT(DISTINCT IF(l.laikotarpyje AND l.akt_tipas = 'G', l.akt_nr, NULL) ORDER BY l.akt_data SEPARATOR ', ') AS g_aktai,
      GROUP_CONCAT(DISTINCT IF(l.laikotarpyje AND l.akt_tipas = 'G', DATE_FORMAT(l.akt_data, '%Y-%m-%d'), NULL) ORDER BY l.akt_data SEPARATOR ', ') AS g_datos,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'G', l.kiekis, 0)) AS qr,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'G', l.kiekis * l.savikaina, 0)) AS qr_savik,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'G', l.kiekis * l.svoris, 0)) AS qr_svoris,
      CAST(SUM(IF(l.laikotarpyje AND l.akt_tipas = 'G', l.nemok_dienos, 0)) AS SIGNED) AS g_nemok,
      SUM(IF(l.laikotarpyje AND l.akt_tipas = 'G', l.kiekis * l.dienos_nuoma * LEAST(v_days, l.iki_pabaigos - 1 + l.nemok_dienos), 0)) AS g_isskaita
    FROM tmp_rent_lines l
    GROUP BY l.adrid, IF(p_by_customer = 1, 0, l.uzid), IF(p_by_customer = 1, '', l.objektas), IF(p_by_customer = 1, 0, l.prid)
  ) y
  WHERE y.qs <> 0 OR y.qd <> 0 OR y.qr <> 0;
  ALTER TABLE tmp_rent_keys
    ADD COLUMN suma_nuoma DECIMAL(15,2), ADD COLUMN suma_isskaita DECIMAL(15,2), ADD COLUMN mokestis DECIMAL(15,2);
  UPDATE tmp_rent_keys SET
    suma_nuoma = ROUND(qs_nuoma + d_nuoma, 2),
    suma_isskaita = ROUND(d_isskaita + g_isskaita, 2),
    mokestis = ROUND(qs_nuoma + d_nuoma, 2) - ROUND(d_isskaita + g_isskaita, 2);
END //
DELIMITER ;
