-- FormRent: the rent returns (grąžinimai) of the month p_year / p_month, one row per act line (on the day
-- p_grazindate only, when given), with the product's unit terms, then a total row "Viso". Flag (c1)
-- is 1 for customers with no rent contract in the month. Filters as in prc_rent_lines.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_Return_report //
CREATE PROCEDURE prc_get_Return_report(IN p_adrid VARCHAR(20), IN p_year VARCHAR(10), IN p_month VARCHAR(10),
  IN p_uznum VARCHAR(100), IN p_aktnum VARCHAR(100), IN p_pav VARCHAR(255), IN p_kodas VARCHAR(100),
  IN p_grazindate VARCHAR(40), IN p_objekt VARCHAR(255), IN p_contract INT)
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  DECLARE v_day DATE DEFAULT fnc_parse_date(p_grazindate);
  DECLARE v_days INT DEFAULT DATEDIFF(v_to, v_from) + 1;
  DECLARE t_q, t_s, t_w, t_n, t_f, t_i DECIMAL(20,4);
  CALL prc_rent_lines(p_adrid, v_from, v_to, p_uznum, p_aktnum, p_pav, p_kodas, p_objekt, p_contract);
  DELETE FROM tmp_rent_lines WHERE akt_tipas <> 'G' OR NOT laikotarpyje OR (v_day IS NOT NULL AND akt_data <> v_day);
  SELECT SUM(kiekis), SUM(kiekis * savikaina), SUM(kiekis * svoris), 0,
         SUM(nemok_dienos), SUM(kiekis * dienos_nuoma * LEAST(v_days, iki_pabaigos - 1 + nemok_dienos))
    INTO t_q, t_s, t_w, t_n, t_f, t_i FROM tmp_rent_lines;
  SELECT l.klientas AS `Customer`, IF(l.sutartis, 0, 1) AS `Flag`, l.adrid, l.prid,
    l.uz_nr AS `Order No`, l.uz_data AS `Order Data`, l.akt_nr AS `Act No`, l.akt_data AS `Start date`,
    l.objektas AS `Object`, CAST(l.prid AS CHAR) AS `Code`, l.pavad AS `Name`, l.nuomos_vnt AS `Form_Rent_Unit`,
    ROUND(l.savikaina, 2) AS `Unit_Prime Cost`, ROUND(l.savik_proc, 2) AS `Unit_% of prime cost`,
    ROUND(l.men_nuoma, 4) AS `Unit_Month rent`, ROUND(l.dienos_nuoma, 4) AS `Unit_Day rent`, ROUND(l.svoris, 3) AS `Unit_Weight`,
    l.akt_nr AS `Return_Act No`, l.akt_data AS `Retur_Date`, ROUND(l.kiekis, 3) AS `Return_Quantity`,
    ROUND(l.kiekis * l.savikaina, 2) AS `Return_Prime cost`, ROUND(l.kiekis * l.svoris, 3) AS `Return_Weight`,
    l.nemok_dienos AS `Return_Number of fee-free days`,
    ROUND(l.kiekis * l.dienos_nuoma * LEAST(v_days, l.iki_pabaigos - 1 + l.nemok_dienos), 2) AS `Return_Total deductible`
  FROM tmp_rent_lines l
  UNION ALL
  SELECT 'Viso', 0, NULL, NULL, '', NULL, '', NULL, '', '', '', '', NULL, NULL, NULL, NULL, NULL,
    '', NULL, ROUND(t_q, 3), ROUND(t_s, 2), ROUND(t_w, 3), CAST(t_f AS SIGNED), ROUND(t_i, 2)
  ORDER BY adrid IS NULL, `Retur_Date`, `Customer`, `Act No`, prid;
END //
DELIMITER ;
