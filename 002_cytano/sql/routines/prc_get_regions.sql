-- Regions of a country (salis_rajonai.sal_kodas, e.g. 'LT'): raj_id, Region.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_regions //
CREATE PROCEDURE prc_get_regions(IN p_country VARCHAR(5))
BEGIN
  SELECT r.raj_id, r.raj_pavad AS Region
  FROM salis_rajonai r
  WHERE LOWER(r.sal_kodas) = LOWER(TRIM(p_country))
  ORDER BY r.raj_pavad, r.raj_id;
END //
DELIMITER ;
