-- BillReport customer list: the customers of the month's rent statement (adrid, name), with the
-- same filters as prc_get_account_statement_report.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_customers_invoice //
CREATE PROCEDURE prc_get_customers_invoice(IN p_adrid VARCHAR(20), IN p_year VARCHAR(10), IN p_month VARCHAR(10),
  IN p_invoice INT, IN p_contract INT)
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  CALL prc_rent_lines(p_adrid, v_from, v_to, '', '', '', '', '', p_contract);
  CALL prc_rent_keys(v_from, v_to, 1);
  SELECT k.adrid, k.klientas AS customer
  FROM tmp_rent_keys k
  WHERE k.mokestis <> 0
    AND (IFNULL(p_invoice, 0) NOT IN (1, 2)
      OR EXISTS (SELECT 1 FROM nuomos_saskaitos s WHERE s.adrid = k.adrid AND s.metai = YEAR(v_from)
                 AND s.menuo = MONTH(v_from) AND s.del_date IS NULL) = (p_invoice = 2))
  ORDER BY k.klientas, k.adrid;
END //
DELIMITER ;
