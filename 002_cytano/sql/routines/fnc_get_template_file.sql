-- File name of the document template for an order: the template of the order's kind (uz.uzpoz),
-- else a template for any kind (uzpoz NULL); NULL when the order does not exist or none is set.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_template_file //
CREATE FUNCTION fnc_get_template_file(p_uzid INT) RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  DECLARE v_poz CHAR(1);
  DECLARE v_file VARCHAR(255);
  IF NOT EXISTS (SELECT 1 FROM uz WHERE uzid = p_uzid AND del_date IS NULL) THEN
    RETURN NULL;
  END IF;
  SELECT uzpoz INTO v_poz FROM uz WHERE uzid = p_uzid;
  SELECT s.failas INTO v_file FROM sablonai s
  WHERE s.uzpoz = v_poz OR s.uzpoz IS NULL OR s.uzpoz = ''
  ORDER BY IFNULL(s.uzpoz, '') = '', s.sab_id LIMIT 1;
  RETURN v_file;
END //
DELIMITER ;
