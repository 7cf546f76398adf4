-- A date from the text forms the callers send: 'yyyy-m-d', 'yyyy.m.d', 'yyyy/m/d' (lt-LT and
-- invariant), 'd.m.yyyy' (ru-RU), 'm/d/yyyy' (en-US), each optionally followed by a time.
-- Empty text, '-1' and NULL give NULL.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_parse_date //
CREATE FUNCTION fnc_parse_date(p_text VARCHAR(60)) RETURNS DATE
DETERMINISTIC
BEGIN
  DECLARE v VARCHAR(60);
  SET v = SUBSTRING_INDEX(TRIM(IFNULL(p_text, '')), ' ', 1);
  IF v = '' OR v = '-1' THEN
    RETURN NULL;
  END IF;
  IF v REGEXP '^[0-9]{4}[-./][0-9]{1,2}[-./][0-9]{1,2}' THEN
    RETURN STR_TO_DATE(REPLACE(REPLACE(v, '.', '-'), '/', '-'), '%Y-%c-%e');
  ELSEIF v REGEXP '^[0-9]{1,2}[.][0-9]{1,2}[.][0-9]{4}' THEN
    RETURN STR_TO_DATE(v, '%e.%c.%Y');
  ELSEIF v REGEXP '^[0-9]{1,2}/[0-9]{1,2}/[0-9]{4}' THEN
    RETURN STR_TO_DATE(v, '%c/%e/%Y');
  ELSEIF v REGEXP '^[0-9]{1,2}-[0-9]{1,2}-[0-9]{4}' THEN
    RETURN STR_TO_DATE(v, '%e-%c-%Y');
  END IF;
  RETURN NULL;
END //
DELIMITER ;
