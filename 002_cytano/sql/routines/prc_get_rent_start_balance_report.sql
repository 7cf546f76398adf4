-- FormRent: rented goods held by customers at the start of the month p_year / p_month (deliveries
-- less returns before it), per customer, order, object and product, with the unit terms and the
-- month's rent of that balance, then a total row "Viso". Flag (c1) is 1 for customers with no rent
-- contract in the month. Filters as in prc_rent_lines.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_rent_start_balance_report //
CREATE PROCEDURE prc_get_rent_start_balance_report(IN p_adrid VARCHAR(20), IN p_year VARCHAR(10), IN p_month VARCHAR(10),
  IN p_uznum VARCHAR(100), IN p_aktnum VARCHAR(100), IN p_pav VARCHAR(255), IN p_kodas VARCHAR(100),
  IN p_objekt VARCHAR(255), IN p_contract INT)
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  DECLARE t_q, t_s, t_w, t_n DECIMAL(20,4);
  CALL prc_rent_lines(p_adrid, v_from, v_to, p_uznum, p_aktnum, p_pav, p_kodas, p_objekt, p_contract);
  CALL prc_rent_keys(v_from, v_to, 0);
  DELETE FROM tmp_rent_keys WHERE qs = 0;
  SELECT SUM(qs), SUM(qs_savik), SUM(qs_svoris), SUM(qs_nuoma) INTO t_q, t_s, t_w, t_n FROM tmp_rent_keys;
  SELECT k.klientas AS `Customer`, IF(k.sutartis, 0, 1) AS `Flag`, k.adrid, k.prid,
    k.uz_nr AS `Order No`, k.uz_data AS `Order Data`, k.aktai AS `Act No`, k.pradzia AS `Start date`,
    k.objektas AS `Object`, CAST(k.prid AS CHAR) AS `Code`, k.pavad AS `Name`, k.nuomos_vnt AS `Form_Rent_Unit`,
    ROUND(k.savikaina, 2) AS `Unit_Prime Cost`, ROUND(k.savik_proc, 2) AS `Unit_% of prime cost`,
    ROUND(k.men_nuoma, 4) AS `Unit_Month rent`, ROUND(k.dienos_nuoma, 4) AS `Unit_Day rent`, ROUND(k.svoris, 3) AS `Unit_Weight`,
    ROUND(k.qs, 3) AS `Starting balance_Quantity`, ROUND(k.qs_savik, 2) AS `Starting balance_Prime Cost`,
    ROUND(k.qs_svoris, 3) AS `Starting balance_Weight`, ROUND(k.qs_nuoma, 2) AS `Starting balance_Total rent`
  FROM tmp_rent_keys k
  UNION ALL
  SELECT 'Viso', 0, NULL, NULL, '', NULL, NULL, NULL, '', '', '', '', NULL, NULL, NULL, NULL, NULL,
    ROUND(t_q, 3), ROUND(t_s, 2), ROUND(t_w, 3), ROUND(t_n, 2)
  ORDER BY adrid IS NULL, `Customer`, `Order No`, `Object`, prid;
END //
DELIMITER ;
