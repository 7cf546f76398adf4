-- Saves one week's capacities of a job group (frmSubgrProdCapacPerWeeks, after password 8):
-- p_subgroups the group's subgroup ids ("3,7", order of prc_job_subgroups), p_cell_array the
-- week's values in the same order ("10,0"). Blank values are skipped; ids outside the group are
-- ignored.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_change_notional_units //
CREATE PROCEDURE prc_change_notional_units(IN p_week_id VARCHAR(20), IN p_pg_id VARCHAR(20), IN p_subgroups TEXT, IN p_cell_array TEXT)
BEGIN
  DECLARE i INT DEFAULT 1;
  DECLARE n INT DEFAULT 0;
  DECLARE v_pr_id VARCHAR(20);
  DECLARE v_value VARCHAR(50);

  IF TRIM(IFNULL(p_subgroups, '')) <> '' THEN
    SET n = LENGTH(p_subgroups) - LENGTH(REPLACE(p_subgroups, ',', '')) + 1;
  END IF;
  WHILE i <= n DO
    SET v_pr_id = TRIM(SUBSTRING_INDEX(SUBSTRING_INDEX(p_subgroups, ',', i), ',', -1));
    SET v_value = IF(i <= LENGTH(IFNULL(p_cell_array, '')) - LENGTH(REPLACE(IFNULL(p_cell_array, ''), ',', '')) + 1,
                     TRIM(SUBSTRING_INDEX(SUBSTRING_INDEX(IFNULL(p_cell_array, ''), ',', i), ',', -1)), '');
    IF v_value <> '' AND EXISTS (SELECT 1 FROM gam_pogrupiai WHERE pr_id = v_pr_id AND pg_id = p_pg_id) THEN
      INSERT INTO gam_pajegumai (week_id, pr_id, pajegumas)
      VALUES (p_week_id, v_pr_id, ROUND(CAST(REPLACE(v_value, ' ', '') AS DECIMAL(15,4))))
      ON DUPLICATE KEY UPDATE pajegumas = VALUES(pajegumas);
    END IF;
    SET i = i + 1;
  END WHILE;
END //
DELIMITER ;
