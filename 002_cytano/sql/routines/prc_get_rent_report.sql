-- FormRent, rent of the month p_year / p_month: per customer, order, object and product (p_sumine
-- 1: per customer) the unit terms, start balance, deliveries, returns, end balance and the rent
-- (see prc_rent_keys), then a total row "Viso". Flag (c1) is 1 for customers with no rent
-- contract in the month (shown yellow). Filters as in prc_rent_lines; p_sask 1 keeps only
-- customers with a rent invoice for the month, 2 only those without.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_rent_report //
CREATE PROCEDURE prc_get_rent_report(IN p_adrid VARCHAR(20), IN p_year VARCHAR(10), IN p_month VARCHAR(10),
  IN p_uznum VARCHAR(100), IN p_aktnum VARCHAR(100), IN p_pav VARCHAR(255), IN p_kodas VARCHAR(100),
  IN p_objekt VARCHAR(255), IN p_sumine INT, IN p_sask INT, IN p_contract INT)
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  DECLARE t_qs, t_qs_s, t_qs_w, t_qs_n, t_qd, t_qd_s, t_qd_w, t_d_n, t_d_f, t_d_i, t_qr, t_qr_s, t_qr_w, t_g_f, t_g_i,
          t_qe, t_qe_s, t_qe_w, t_n, t_i, t_m DECIMAL(20,4);
  CALL prc_rent_lines(p_adrid, v_from, v_to, p_uznum, p_aktnum, p_pav, p_kodas, p_objekt, p_contract);
  CALL prc_rent_keys(v_from, v_to, IF(IFNULL(p_sumine, 0) = 1, 1, 0));
  IF IFNULL(p_sask, 0) IN (1, 2) THEN
    DELETE FROM tmp_rent_keys WHERE EXISTS (SELECT 1 FROM nuomos_saskaitos s WHERE s.adrid = tmp_rent_keys.adrid
      AND s.metai = YEAR(v_from) AND s.menuo = MONTH(v_from) AND s.del_date IS NULL) = (p_sask = 2);
  END IF;
  SELECT SUM(qs), SUM(qs_savik), SUM(qs_svoris), SUM(qs_nuoma), SUM(qd), SUM(qd_savik), SUM(qd_svoris), SUM(d_nuoma),
         SUM(d_nemok), SUM(d_isskaita), SUM(qr), SUM(qr_savik), SUM(qr_svoris), SUM(g_nemok), SUM(g_isskaita),
         SUM(qe), SUM(qe_savik), SUM(qe_svoris), SUM(suma_nuoma), SUM(suma_isskaita), SUM(mokestis)
    INTO t_qs, t_qs_s, t_qs_w, t_qs_n, t_qd, t_qd_s, t_qd_w, t_d_n, t_d_f, t_d_i, t_qr, t_qr_s, t_qr_w, t_g_f, t_g_i,
         t_qe, t_qe_s, t_qe_w, t_n, t_i, t_m
    FROM tmp_rent_keys;
  SELECT k.klientas AS `Customer`, IF(k.sutartis, 0, 1) AS `Flag`, k.adrid, k.prid,
    IF(p_sumine = 1, '', k.uz_nr) AS `Order No`, IF(p_sumine = 1, NULL, k.uz_data) AS `Order Data`,
    k.aktai AS `Act No`, k.pradzia AS `Start date`, k.objektas AS `Object`,
    IF(p_sumine = 1, '', CAST(k.prid AS CHAR)) AS `Code`, IF(p_sumine = 1, '', k.pavad) AS `Name`,
    IF(p_sumine = 1, '', k.nuomos_vnt) AS `Form_Rent_Unit`,
    IF(p_sumine = 1, NULL, ROUND(k.savikaina, 2)) AS `Unit_Prime Cost`,
    IF(p_sumine = 1, NULL, ROUND(k.savik_proc, 2)) AS `Unit_% of prime cost`,
    IF(p_sumine = 1, NULL, ROUND(k.men_nuoma, 4)) AS `Unit_Month rent`,
    IF(p_sumine = 1, NULL, ROUND(k.dienos_nuoma, 4)) AS `Unit_Day rent`,
    IF(p_sumine = 1, NULL, ROUND(k.svoris, 3)) AS `Unit_Weight`,
    ROUND(k.qs, 3) AS `Starting balance_Quantity`, ROUND(k.qs_savik, 2) AS `Starting balance_Prime Cost`,
    ROUND(k.qs_svoris, 3) AS `Starting balance_Weight`, ROUND(k.qs_nuoma, 2) AS `Starting balance_Total rent`,
    k.d_aktai AS `Delivery_Act No`, k.d_datos AS `Delivery_Date`, ROUND(k.qd, 3) AS `Delivery_Quantity`,
    ROUND(k.qd_savik, 2) AS `Delivery_Prime Cost`, ROUND(k.qd_svoris, 3) AS `Delivery_Weight`,
    ROUND(k.d_nuoma, 2) AS `Delivery_Total rent`, k.d_nemok AS `Delivery_Number of fee-free days`,
    ROUND(k.d_isskaita, 2) AS `Delivery_Total deductible`,
    k.g_aktai AS `Return_Act No`, k.g_datos AS `Retur_Date`, ROUND(k.qr, 3) AS `Return_Quantity`,
    ROUND(k.qr_savik, 2) AS `Return_Prime cost`, ROUND(k.qr_svoris, 3) AS `Return_Weight`,
    k.g_nemok AS `Return_Number of fee-free days`, ROUND(k.g_isskaita, 2) AS `Return_Total deductible`,
    ROUND(k.qe, 3) AS `End balance_Quantity`, ROUND(k.qe_savik, 2) AS `End balance_Prime Cost`,
    ROUND(k.qe_svoris, 3) AS `End balance_Weight`,
    k.suma_nuoma AS `Total over the period_Amount rent`, k.suma_isskaita AS `Total over the period_Amount deductible`,
    k.mokestis AS `Total over the period_Rental fee`
  FROM tmp_rent_keys k
  UNION ALL
  SELECT 'Viso', 0, NULL, NULL, '', NULL, NULL, NULL, '', '', '', '', NULL, NULL, NULL, NULL, NULL,
    ROUND(t_qs, 3), ROUND(t_qs_s, 2), ROUND(t_qs_w, 3), ROUND(t_qs_n, 2),
    NULL, NULL, ROUND(t_qd, 3), ROUND(t_qd_s, 2), ROUND(t_qd_w, 3), ROUND(t_d_n, 2), CAST(t_d_f AS SIGNED), ROUND(t_d_i, 2),
    NULL, NULL, ROUND(t_qr, 3), ROUND(t_qr_s, 2), ROUND(t_qr_w, 3), CAST(t_g_f AS SIGNED), ROUND(t_g_i, 2),
    ROUND(t_qe, 3), ROUND(t_qe_s, 2), ROUND(t_qe_w, 3), ROUND(t_n, 2), ROUND(t_i, 2), ROUND(t_m, 2)
  ORDER BY adrid IS NULL, `Customer`, `Order No`, `Object`, prid;
END //
DELIMITER ;
