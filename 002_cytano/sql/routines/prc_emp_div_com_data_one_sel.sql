-- One value of acc_prc_emp_div_com_data as o_value. p_which 0 or 1: the main company; any other
-- value: the employee with that darid. p_column: pnam_c, pimkod_c, padr_c, pvmkod_c or pnam.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_emp_div_com_data_one_sel //
CREATE PROCEDURE prc_emp_div_com_data_one_sel(IN p_which VARCHAR(20), IN p_column VARCHAR(64))
BEGIN
  DECLARE v_main INT DEFAULT NULL;
  SELECT im_id INTO v_main FROM imones ORDER BY pagr DESC, im_id LIMIT 1;

  SELECT CASE LOWER(TRIM(p_column))
           WHEN 'pnam_c' THEN c.pnam_c
           WHEN 'pimkod_c' THEN c.pimkod_c
           WHEN 'padr_c' THEN c.padr_c
           WHEN 'pvmkod_c' THEN c.pvmkod_c
           WHEN 'pnam' THEN IFNULL(s.pavad, '')
           ELSE ''
         END AS o_value
  FROM (SELECT 1 AS one) x
  LEFT JOIN dar d ON IFNULL(TRIM(p_which), '') NOT IN ('', '0', '1') AND d.darid = TRIM(p_which) AND d.del_date IS NULL
  LEFT JOIN sandeliai s ON s.paid = d.paid
  JOIN imones c ON c.im_id = COALESCE(s.im_id, v_main);
END //
DELIMITER ;
