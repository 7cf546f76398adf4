-- BillReport: writes the rent invoice of customer p_adrid for the month p_year / p_month, dated
-- the month's last day: amount p_RentAmount (text with a '.' decimal point) rounded to cents, VAT
-- at the global parameter RentVATPercent (21 when not set), number NU-<yyyymm>-<id>, reason
-- p_info_sar1, written by p_darid for warehouse / division p_paid. Nothing is written when the
-- customer already has an invoice for that month.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_put_Account_statement //
CREATE PROCEDURE prc_put_Account_statement(IN p_darid VARCHAR(20), IN p_adrid VARCHAR(20), IN p_paid VARCHAR(20),
  IN p_year VARCHAR(10), IN p_month VARCHAR(10), IN p_RentAmount VARCHAR(40), IN p_info_sar1 VARCHAR(500))
BEGIN
  DECLARE v_from DATE DEFAULT MAKEDATE(CAST(p_year AS UNSIGNED), 1) + INTERVAL (CAST(p_month AS UNSIGNED) - 1) MONTH;
  DECLARE v_fee DECIMAL(15,4) DEFAULT CAST(REPLACE(TRIM(IFNULL(p_RentAmount, '0')), ',', '.') AS DECIMAL(15,4));
  DECLARE v_vat DECIMAL(7,2);
  DECLARE v_sum DECIMAL(15,2);
  IF NOT EXISTS (SELECT 1 FROM nuomos_saskaitos WHERE adrid = p_adrid AND metai = YEAR(v_from)
                 AND menuo = MONTH(v_from) AND del_date IS NULL) THEN
    SET v_vat = IFNULL((SELECT CAST(REPLACE(par_value, ',', '.') AS DECIMAL(7,2)) FROM acc_tbl_parameters
                        WHERE code = 'RentVATPercent' AND darid = '' AND computer = '' LIMIT 1), 21);
    SET v_sum = ROUND(v_fee, 2);
    INSERT INTO nuomos_saskaitos (adrid, paid, metai, menuo, nuomos_mokestis, suma_be_pvm, pvm_proc, pvm_suma,
                                  suma_su_pvm, sask_data, priezastis, darid)
    VALUES (p_adrid, NULLIF(TRIM(p_paid), ''), YEAR(v_from), MONTH(v_from), v_fee, v_sum, v_vat,
            ROUND(v_sum * v_vat / 100, 2), v_sum + ROUND(v_sum * v_vat / 100, 2), LAST_DAY(v_from), p_info_sar1,
            NULLIF(TRIM(p_darid), ''));
    UPDATE nuomos_saskaitos SET sask_nr = CONCAT('NU-', DATE_FORMAT(v_from, '%Y%m'), '-', LPAD(id, 4, '0'))
    WHERE id = LAST_INSERT_ID();
  END IF;
END //
DELIMITER ;
