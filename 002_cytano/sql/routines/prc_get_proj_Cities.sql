-- Departure towns for the personnel planning filter: id, town (zod_miestai).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_proj_Cities //
CREATE PROCEDURE prc_get_proj_Cities()
BEGIN
  SELECT m.id, m.miestas FROM zod_miestai m WHERE TRIM(m.miestas) <> '' ORDER BY m.miestas, m.id;
END //
DELIMITER ;
