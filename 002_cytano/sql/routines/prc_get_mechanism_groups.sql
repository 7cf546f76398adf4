-- Groups of tools and machines → c0 id, c1 pavad.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_mechanism_groups //
CREATE PROCEDURE prc_get_mechanism_groups()
BEGIN
  SELECT id, pavad FROM mech_grupes ORDER BY pavad, id;
END //
DELIMITER ;
