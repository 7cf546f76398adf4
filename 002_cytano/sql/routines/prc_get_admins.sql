-- Administrators (dar.adminas = 1) → c0 darid.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_admins //
CREATE PROCEDURE prc_get_admins()
BEGIN
  SELECT darid FROM dar WHERE adminas = 1 AND del_date IS NULL ORDER BY darid;
END //
DELIMITER ;
