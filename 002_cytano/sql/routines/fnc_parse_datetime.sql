-- A date and time from the text forms the callers send: a date as fnc_parse_date reads it, then
-- optionally a time 'H:mm[:ss]' (24 hours) or 'h:mm[:ss] AM|PM'. No time: midnight. Unreadable
-- date: NULL.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_parse_datetime //
CREATE FUNCTION fnc_parse_datetime(p_text VARCHAR(60)) RETURNS DATETIME
DETERMINISTIC
BEGIN
  DECLARE v_date DATE;
  DECLARE v_time VARCHAR(30);
  DECLARE v_t TIME;
  SET v_date = fnc_parse_date(p_text);
  IF v_date IS NULL THEN
    RETURN NULL;
  END IF;
  SET v_time = UPPER(TRIM(SUBSTRING(TRIM(p_text), LENGTH(SUBSTRING_INDEX(TRIM(p_text), ' ', 1)) + 1)));
  IF v_time = '' THEN
    RETURN CAST(v_date AS DATETIME);
  END IF;
  IF v_time REGEXP '(AM|PM)$' THEN
    SET v_t = TIME(STR_TO_DATE(v_time, IF(LENGTH(v_time) - LENGTH(REPLACE(v_time, ':', '')) = 2, '%h:%i:%s %p', '%h:%i %p')));
  ELSE
    SET v_t = TIME(STR_TO_DATE(v_time, IF(LENGTH(v_time) - LENGTH(REPLACE(v_time, ':', '')) = 2, '%H:%i:%s', '%H:%i')));
  END IF;
  RETURN TIMESTAMP(v_date, IFNULL(v_t, '00:00:00'));
END //
DELIMITER ;
