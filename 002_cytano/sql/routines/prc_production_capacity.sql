-- Weekly capacities of a job group's subgroups (frmSubgrProdCapacPerWeeks): one row per week from
-- p_from_year_week to p_to_year_week ("YYYY  WW", as the form cuts it from the week combo's text)
-- → week_id (hidden), yweek, then one editable column per subgroup named by its name (the
-- capacity of that week from gam_pajegumai, else the subgroup's default). The subgroup columns
-- are dynamic: the field list is rewritten on every call, in the order of prc_job_subgroups.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_production_capacity //
CREATE PROCEDURE prc_production_capacity(IN p_pg_id VARCHAR(20), IN p_from_year_week VARCHAR(20), IN p_to_year_week VARCHAR(20))
BEGIN
  DECLARE v_from INT DEFAULT CAST(LEFT(TRIM(p_from_year_week), 4) AS UNSIGNED) * 100 + CAST(RIGHT(TRIM(p_from_year_week), 2) AS UNSIGNED);
  DECLARE v_to INT DEFAULT CAST(LEFT(TRIM(p_to_year_week), 4) AS UNSIGNED) * 100 + CAST(RIGHT(TRIM(p_to_year_week), 2) AS UNSIGNED);
  DECLARE v_cols TEXT DEFAULT '';

  SET SESSION group_concat_max_len = 1000000;

  DROP TEMPORARY TABLE IF EXISTS tmp_capacity_weeks;
  CREATE TEMPORARY TABLE tmp_capacity_weeks (week_id INT PRIMARY KEY, yweek VARCHAR(60), pirmad DATE);
  INSERT INTO tmp_capacity_weeks (week_id, yweek, pirmad)
  WITH RECURSIVE w (pirmad) AS (
    SELECT STR_TO_DATE(CONCAT(v_from, ' Monday'), '%x%v %W')
    UNION ALL
    SELECT DATE_ADD(pirmad, INTERVAL 1 WEEK) FROM w
    WHERE YEARWEEK(DATE_ADD(pirmad, INTERVAL 1 WEEK), 3) <= v_to AND pirmad < '2200-01-01'
  )
  SELECT YEARWEEK(pirmad, 3),
         CONCAT(LEFT(YEARWEEK(pirmad, 3), 4), ', ', RIGHT(YEARWEEK(pirmad, 3), 2), ' sav. (',
                DATE_FORMAT(pirmad, '%m-%d'), ' – ', DATE_FORMAT(DATE_ADD(pirmad, INTERVAL 6 DAY), '%m-%d'), ')'),
         pirmad
  FROM w WHERE pirmad IS NOT NULL AND YEARWEEK(pirmad, 3) <= v_to;

  DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_production_capacity';
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
    ('prc_production_capacity', '0', 'week_id', 'Savaitės id', 1, 0, '0', 0, 1, 1, 0, 0),
    ('prc_production_capacity', '0', 'yweek', 'Savaitė', 0, 1, '', 1, 1, 1, 1, 0);
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col)
  SELECT 'prc_production_capacity', '0', s.pavad, s.pavad, 0, 1 + ROW_NUMBER() OVER (ORDER BY s.eil_nr, s.pr_id), '0', 0, 1, 0, 2, 1
  FROM gam_pogrupiai s WHERE s.pg_id = p_pg_id ORDER BY s.eil_nr, s.pr_id;

  SELECT IFNULL(GROUP_CONCAT(CONCAT(', CAST(IFNULL((SELECT c.pajegumas FROM gam_pajegumai c WHERE c.week_id = w.week_id AND c.pr_id = ', s.pr_id,
                                    '), ', s.pajegumas, ') AS SIGNED) AS `', REPLACE(s.pavad, '`', '``'), '`')
                             ORDER BY s.eil_nr, s.pr_id SEPARATOR ''), '')
  INTO v_cols
  FROM gam_pogrupiai s WHERE s.pg_id = p_pg_id;

  SET @prc_production_capacity_sql = CONCAT('SELECT w.week_id, w.yweek', v_cols, ' FROM tmp_capacity_weeks w ORDER BY w.week_id');
  PREPARE stmt FROM @prc_production_capacity_sql;
  EXECUTE stmt;
  DEALLOCATE PREPARE stmt;
  DROP TEMPORARY TABLE IF EXISTS tmp_capacity_weeks;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_production_capacity';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_production_capacity', '0', 'week_id', 'Savaitės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_production_capacity', '0', 'yweek', 'Savaitė', 0, 1, '', 1, 1, 1, 1, 0);
