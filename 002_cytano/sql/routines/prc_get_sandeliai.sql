-- Warehouses for the warehouse remainder form: c0 paid, c1 pavad. p_type 0 (or empty, -1): all
-- active ones; otherwise only that kind (sandeliai.stipas).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_sandeliai //
CREATE PROCEDURE prc_get_sandeliai(IN p_type VARCHAR(10))
BEGIN
  SELECT s.paid, s.pavad
  FROM sandeliai s
  WHERE s.del_date IS NULL AND s.sakt = 1 AND TRIM(s.pavad) <> ''
    AND (IFNULL(TRIM(p_type), '') IN ('', '0', '-1') OR s.stipas = TRIM(p_type))
  ORDER BY s.pavad, s.paid;
END //
DELIMITER ;
