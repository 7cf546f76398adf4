-- Kinds of activity documents → c0 dtip, c1 pavad.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_dok_types //
CREATE PROCEDURE prc_get_dok_types()
BEGIN
  SELECT dtip, pavad FROM dok_tipai ORDER BY pavad, dtip;
END //
DELIMITER ;
