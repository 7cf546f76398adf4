-- A code list for filters (table guides): code, description of the list p_attr ('PT' product
-- types).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_guides //
CREATE PROCEDURE prc_get_guides(IN p_attr VARCHAR(10))
BEGIN
  SELECT g.code, g.description
  FROM guides g
  WHERE g.attr = TRIM(p_attr)
  ORDER BY g.code;
END //
DELIMITER ;
