-- FormRent customer list: customers with rented goods or rent movements in the month
-- p_year / p_month (adrid, name). p_adrid -1 = all; p_invoice 1 / 2 leaves out customers with /
-- without a rent invoice for the month; p_contract 1 / 2 those with / without a rent contract.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_customers_rent //
CREATE PROCEDURE prc_get_customers_rent(IN p_adrid VARCHAR(20), IN p_year VARCHAR(10), IN p_month VARCHAR(10),
  IN p_invoice INT, IN p_contract INT)
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_to DATE DEFAULT LAST_DAY(v_from);
  CALL prc_rent_lines(p_adrid, v_from, v_to, '', '', '', '', '', p_contract);
  CALL prc_rent_keys(v_from, v_to, 1);
  SELECT k.adrid, k.klientas AS customer
  FROM tmp_rent_keys k
  WHERE IFNULL(p_invoice, 0) NOT IN (1, 2)
     OR EXISTS (SELECT 1 FROM nuomos_saskaitos s WHERE s.adrid = k.adrid AND s.metai = YEAR(v_from)
                AND s.menuo = MONTH(v_from) AND s.del_date IS NULL) = (p_invoice = 2)
  ORDER BY k.klientas, k.adrid;
END //
DELIMITER ;
