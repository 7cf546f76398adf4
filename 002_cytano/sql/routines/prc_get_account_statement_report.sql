-- BillReport, the rent statement of the month p_year / p_month: per customer (p_adrid, -1 = all)
-- the rental fee of the month (prc_rent_keys) and its rent invoice, if written. "Amount excluding
-- VAT" is the invoice's amount, else the fee rounded; "VAT amount", "Amount with VAT",
-- "Invoice No." and "Invoice date" come only from a written invoice. p_invoice 1 / 2 leaves out
-- customers with / without an invoice, p_contract 1 / 2 those with / without a rent contract.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_account_statement_report //
CREATE PROCEDURE prc_get_account_statement_report(IN p_adrid VARCHAR(20), IN p_year VARCHAR(10), IN p_month VARCHAR(10),
  IN p_invoice INT, IN p_contract INT)
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  CALL prc_rent_lines(p_adrid, v_from, v_to, '', '', '', '', '', p_contract);
  CALL prc_rent_keys(v_from, v_to, 1);
  SELECT x.klientas AS `Customer`, x.adrid,
    ROUND(x.mokestis, 4) AS `Rental fee`,
    IF(s.id IS NULL, ROUND(x.mokestis, 2), s.suma_be_pvm) AS `Amount excluding VAT`,
    s.pvm_suma AS `VAT amount`,
    s.suma_su_pvm AS `Amount with VAT`,
    s.sask_nr AS `Invoice No.`,
    DATE_FORMAT(s.sask_data, '%Y-%m-%d') AS `Invoice date`,
    IFNULL(s.priezastis, CONCAT('Nuomos mokestis už ', DATE_FORMAT(v_from, '%Y-%m'))) AS `Reason`
  FROM (
    SELECT k.adrid, k.klientas, k.mokestis FROM tmp_rent_keys k WHERE k.mokestis <> 0
  ) x
  LEFT JOIN nuomos_saskaitos s ON s.id = (SELECT MAX(s2.id) FROM nuomos_saskaitos s2 WHERE s2.adrid = x.adrid
    AND s2.metai = YEAR(v_from) AND s2.menuo = MONTH(v_from) AND s2.del_date IS NULL)
  WHERE IFNULL(p_invoice, 0) NOT IN (1, 2) OR (s.id IS NOT NULL) = (p_invoice = 2)
  ORDER BY x.klientas, x.adrid;
END //
DELIMITER ;
