-- Weeks for the week combos: a year back to a year ahead of the current week → week_id (ISO year
-- and week as YYYYWW), yweek ("YYYY, WW sav. (MM-DD – MM-DD)": the forms cut characters 1-4 and
-- 7-8 out of it), w_i (the week to preselect: the current week when p_first = 1, twelve weeks on
-- when p_first = 0).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_year_weeks_combo //
CREATE PROCEDURE prc_get_year_weeks_combo(IN p_first VARCHAR(5))
BEGIN
  DECLARE v_monday DATE DEFAULT DATE_SUB(CURDATE(), INTERVAL WEEKDAY(CURDATE()) DAY);
  DECLARE v_wi INT DEFAULT YEARWEEK(DATE_ADD(v_monday, INTERVAL IF(IFNULL(p_first, '1') = '0', 12, 0) WEEK), 3);
  WITH RECURSIVE w (n, pirmad) AS (
    SELECT 0, DATE_SUB(v_monday, INTERVAL 52 WEEK)
    UNION ALL
    SELECT n + 1, DATE_ADD(pirmad, INTERVAL 1 WEEK) FROM w WHERE n < 104
  )
  SELECT YEARWEEK(pirmad, 3) AS week_id,
         CONCAT(LEFT(YEARWEEK(pirmad, 3), 4), ', ', RIGHT(YEARWEEK(pirmad, 3), 2), ' sav. (',
                DATE_FORMAT(pirmad, '%m-%d'), ' – ', DATE_FORMAT(DATE_ADD(pirmad, INTERVAL 6 DAY), '%m-%d'), ')') AS yweek,
         v_wi AS w_i
  FROM w ORDER BY pirmad;
END //
DELIMITER ;
