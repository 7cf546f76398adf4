-- Towns: id, town.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_towns //
CREATE PROCEDURE prc_get_towns()
BEGIN
  SELECT m.id, m.miestas AS town FROM zod_miestai m ORDER BY m.miestas, m.id;
END //
DELIMITER ;
