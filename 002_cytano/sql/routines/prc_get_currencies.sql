-- Currencies not deleted → valid, valiuta (the name shown).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_currencies //
CREATE PROCEDURE prc_get_currencies()
BEGIN
  SELECT v.valid, IF(TRIM(v.valiuta) = '', v.valkod, v.valiuta) AS valiuta
  FROM val v WHERE v.del_date IS NULL ORDER BY valiuta, v.valid;
END //
DELIMITER ;
