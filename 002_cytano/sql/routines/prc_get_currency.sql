-- Currencies not deleted: valid, valkod (c0 value, c1 text).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_currency //
CREATE PROCEDURE prc_get_currency()
BEGIN
  SELECT v.valid, v.valkod FROM val v WHERE v.del_date IS NULL ORDER BY v.valkod, v.valid;
END //
DELIMITER ;
