-- The racks of the shelf places in use (scd.scdvieta such as 'B-4-1', rack = first letter) for the
-- product location filter: c0 and c1 the rack letter (the form filters by the first character of
-- the text shown).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_vieta //
CREATE PROCEDURE prc_get_vieta()
BEGIN
  SELECT DISTINCT UPPER(LEFT(TRIM(d.scdvieta), 1)) AS vieta, UPPER(LEFT(TRIM(d.scdvieta), 1)) AS pavad
  FROM scd d
  WHERE TRIM(d.scdvieta) <> ''
  ORDER BY vieta;
END //
DELIMITER ;
