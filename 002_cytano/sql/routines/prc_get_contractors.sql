-- Partners for the Intrastat filters: adrid, adrorg. p_eu '1': only partners in other European
-- Union countries (salis.unions = 'eu', not LT); anything else: all partners. Deleted ones left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_contractors //
CREATE PROCEDURE prc_get_contractors(IN p_eu VARCHAR(5))
BEGIN
  SELECT r.adrid, r.adrorg
  FROM refadr r
  LEFT JOIN salis s ON s.sal_kodas = r.sal_kodas
  WHERE r.del_date IS NULL
    AND (IFNULL(TRIM(p_eu), '') <> '1'
         OR (LOWER(TRIM(IFNULL(s.unions, ''))) = 'eu' AND UPPER(TRIM(r.sal_kodas)) <> 'LT'))
  ORDER BY r.adrorg, r.adrid;
END //
DELIMITER ;
