-- Kinds of activity documents → c0 dtip, c1 tpavad (FormDocuments shows the category cells of
-- its grid through tables with these two column names).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_dok_types //
CREATE PROCEDURE prc_get_dok_types()
BEGIN
  SELECT dtip, pavad AS tpavad FROM dok_tipai ORDER BY pavad, dtip;
END //
DELIMITER ;
