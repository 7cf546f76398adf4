-- Company and division data (Info.Company). p_darid 0: the main company (imones.pagr = 1, else the
-- first company), pnam ''. An employee's darid: the company of the employee's division
-- (dar.paid -> sandeliai.im_id, the main company when unset) and pnam = the division's name.
-- An unknown employee gets the main company with pnam ''.
DELIMITER //
DROP PROCEDURE IF EXISTS acc_prc_emp_div_com_data //
CREATE PROCEDURE acc_prc_emp_div_com_data(IN p_darid VARCHAR(20))
BEGIN
  DECLARE v_main INT DEFAULT NULL;
  SELECT im_id INTO v_main FROM imones ORDER BY pagr DESC, im_id LIMIT 1;

  SELECT c.pnam_c, c.pimkod_c, c.padr_c, c.pvmkod_c, IFNULL(s.pavad, '') AS pnam
  FROM (SELECT 1 AS one) x
  LEFT JOIN dar d ON IFNULL(TRIM(p_darid), '') NOT IN ('', '0') AND d.darid = TRIM(p_darid) AND d.del_date IS NULL
  LEFT JOIN sandeliai s ON s.paid = d.paid
  JOIN imones c ON c.im_id = COALESCE(s.im_id, v_main);
END //
DELIMITER ;
