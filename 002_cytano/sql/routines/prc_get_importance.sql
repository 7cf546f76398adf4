-- Customer importance grades: mz_id, Importance.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_importance //
CREATE PROCEDURE prc_get_importance()
BEGIN
  SELECT z.mz_id, z.svarba AS Importance FROM zod_svarba z ORDER BY z.mz_id;
END //
DELIMITER ;
