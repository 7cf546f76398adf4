-- Active warehouses: paid, pavad (c0 value, c1 text). p_type -1 (or empty): all kinds; otherwise
-- only that kind (sandeliai.stipas, 3 = workshops).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_warehouses //
CREATE PROCEDURE prc_get_warehouses(IN p_type VARCHAR(10))
BEGIN
  SELECT s.paid, s.pavad
  FROM sandeliai s
  WHERE s.del_date IS NULL AND s.sakt = 1 AND TRIM(s.pavad) <> ''
    AND (IFNULL(TRIM(p_type), '') IN ('', '-1') OR s.stipas = TRIM(p_type))
  ORDER BY s.pavad, s.paid;
END //
DELIMITER ;
