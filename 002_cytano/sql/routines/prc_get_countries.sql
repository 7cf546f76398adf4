-- Countries: sal_kodas, sal_pavad, sal_sajunga (the union, salis.unions). p_eu '1': only European
-- Union countries (unions = 'eu'); anything else: all. c0 code, c1 name for combo boxes.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_countries //
CREATE PROCEDURE prc_get_countries(IN p_eu VARCHAR(5))
BEGIN
  SELECT s.sal_kodas, s.sal_pavad, s.unions AS sal_sajunga
  FROM salis s
  WHERE IFNULL(TRIM(p_eu), '') <> '1' OR LOWER(TRIM(s.unions)) = 'eu'
  ORDER BY s.sal_pavad, s.sal_kodas;
END //
DELIMITER ;
