-- Production plan of a job group per week (frmProductionPlanReport) from p_from_week to p_to_week
-- ("YYYY  WW") → week_id (hidden), "Plano savaite", the group's "Apkrova grupes" (load),
-- "Laisvas pajegumas grupes" (free = full − load), "Visas pajegumas grupes" (full capacity), then
-- for each subgroup its three columns named as prc_get_catalog_group_subgroups_with_capacities
-- gives them. Full capacity: gam_pajegumai for the week, else the subgroup's default; load:
-- gam_apkrovos (prc_plan_weeks_capacities_from_orders). The subgroup columns are dynamic: the
-- field list is rewritten on every call.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_production_planning_report //
CREATE PROCEDURE prc_production_planning_report(IN p_pg_id VARCHAR(20), IN p_from_week VARCHAR(20), IN p_to_week VARCHAR(20))
BEGIN
  DECLARE v_from INT DEFAULT CAST(LEFT(TRIM(p_from_week), 4) AS UNSIGNED) * 100 + CAST(RIGHT(TRIM(p_from_week), 2) AS UNSIGNED);
  DECLARE v_to INT DEFAULT CAST(LEFT(TRIM(p_to_week), 4) AS UNSIGNED) * 100 + CAST(RIGHT(TRIM(p_to_week), 2) AS UNSIGNED);
  DECLARE v_cols TEXT DEFAULT '';

  SET SESSION group_concat_max_len = 1000000;

  DROP TEMPORARY TABLE IF EXISTS tmp_plan_weeks;
  CREATE TEMPORARY TABLE tmp_plan_weeks (week_id INT PRIMARY KEY, yweek VARCHAR(60));
  INSERT INTO tmp_plan_weeks (week_id, yweek)
  WITH RECURSIVE w (pirmad) AS (
    SELECT STR_TO_DATE(CONCAT(v_from, ' Monday'), '%x%v %W')
    UNION ALL
    SELECT DATE_ADD(pirmad, INTERVAL 1 WEEK) FROM w
    WHERE YEARWEEK(DATE_ADD(pirmad, INTERVAL 1 WEEK), 3) <= v_to AND pirmad < '2200-01-01'
  )
  SELECT YEARWEEK(pirmad, 3), CONCAT(LEFT(YEARWEEK(pirmad, 3), 4), ', ', RIGHT(YEARWEEK(pirmad, 3), 2))
  FROM w WHERE pirmad IS NOT NULL AND YEARWEEK(pirmad, 3) <= v_to;

  -- Capacity and load of every subgroup of the group in every week.
  DROP TEMPORARY TABLE IF EXISTS tmp_plan_cells;
  CREATE TEMPORARY TABLE tmp_plan_cells (week_id INT, pr_id INT, visas INT, apkrova INT, PRIMARY KEY (week_id, pr_id));
  INSERT INTO tmp_plan_cells (week_id, pr_id, visas, apkrova)
  SELECT w.week_id, s.pr_id, IFNULL(c.pajegumas, s.pajegumas), IFNULL(a.apkrova, 0)
  FROM tmp_plan_weeks w
  JOIN gam_pogrupiai s ON s.pg_id = p_pg_id
  LEFT JOIN gam_pajegumai c ON c.week_id = w.week_id AND c.pr_id = s.pr_id
  LEFT JOIN gam_apkrovos a ON a.week_id = w.week_id AND a.pr_id = s.pr_id;

  DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_production_planning_report';
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
    ('prc_production_planning_report', '0', 'week_id', 'Savaitės id', 1, 0, '0', 0, 1, 1, 0, 0),
    ('prc_production_planning_report', '0', 'Plano savaite', 'Plano savaitė', 0, 1, '', 1, 1, 1, 1, 0),
    ('prc_production_planning_report', '0', 'Apkrova grupes', 'Apkrova grupės', 0, 2, '0', 0, 1, 1, 2, 0),
    ('prc_production_planning_report', '0', 'Laisvas pajegumas grupes', 'Laisvas pajėgumas grupės', 0, 3, '0', 0, 1, 1, 2, 0),
    ('prc_production_planning_report', '0', 'Visas pajegumas grupes', 'Visas pajėgumas grupės', 0, 4, '0', 1, 1, 1, 2, 0);
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col)
  SELECT 'prc_production_planning_report', '0', x.col_name, x.col_caption, 0, 4 + ROW_NUMBER() OVER (ORDER BY x.eil_nr, x.pr_id, x.k), '0', x.k = 3, 1, 1, 2, 1
  FROM (SELECT eil_nr, pr_id, 1 AS k, CONCAT(pavad, ' apkrova') AS col_name, CONCAT(pavad, ' apkrova') AS col_caption FROM gam_pogrupiai WHERE pg_id = p_pg_id
        UNION ALL SELECT eil_nr, pr_id, 2, CONCAT(pavad, ' laisvas'), CONCAT(pavad, ' laisvas pajėgumas') FROM gam_pogrupiai WHERE pg_id = p_pg_id
        UNION ALL SELECT eil_nr, pr_id, 3, CONCAT(pavad, ' visas'), CONCAT(pavad, ' visas pajėgumas') FROM gam_pogrupiai WHERE pg_id = p_pg_id) x
  ORDER BY x.eil_nr, x.pr_id, x.k;

  SELECT IFNULL(GROUP_CONCAT(CONCAT(
           ', MAX(CASE WHEN c.pr_id = ', pr_id, ' THEN c.apkrova END) AS `', REPLACE(CONCAT(pavad, ' apkrova'), '`', '``'), '`',
           ', MAX(CASE WHEN c.pr_id = ', pr_id, ' THEN c.visas - c.apkrova END) AS `', REPLACE(CONCAT(pavad, ' laisvas'), '`', '``'), '`',
           ', MAX(CASE WHEN c.pr_id = ', pr_id, ' THEN c.visas END) AS `', REPLACE(CONCAT(pavad, ' visas'), '`', '``'), '`')
         ORDER BY eil_nr, pr_id SEPARATOR ''), '')
  INTO v_cols
  FROM gam_pogrupiai WHERE pg_id = p_pg_id;

  SET @prc_production_planning_report_sql = CONCAT(
    'SELECT w.week_id, w.yweek AS `Plano savaite`, ',
    'CAST(IFNULL(SUM(c.apkrova), 0) AS SIGNED) AS `Apkrova grupes`, ',
    'CAST(IFNULL(SUM(c.visas - c.apkrova), 0) AS SIGNED) AS `Laisvas pajegumas grupes`, ',
    'CAST(IFNULL(SUM(c.visas), 0) AS SIGNED) AS `Visas pajegumas grupes`', v_cols,
    ' FROM tmp_plan_weeks w LEFT JOIN tmp_plan_cells c ON c.week_id = w.week_id',
    ' GROUP BY w.week_id, w.yweek ORDER BY w.week_id');
  PREPARE stmt FROM @prc_production_planning_report_sql;
  EXECUTE stmt;
  DEALLOCATE PREPARE stmt;
  DROP TEMPORARY TABLE IF EXISTS tmp_plan_cells;
  DROP TEMPORARY TABLE IF EXISTS tmp_plan_weeks;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_production_planning_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_production_planning_report', '0', 'week_id', 'Savaitės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_production_planning_report', '0', 'Plano savaite', 'Plano savaitė', 0, 1, '', 1, 1, 1, 1, 0),
  ('prc_production_planning_report', '0', 'Apkrova grupes', 'Apkrova grupės', 0, 2, '0', 0, 1, 1, 2, 0),
  ('prc_production_planning_report', '0', 'Laisvas pajegumas grupes', 'Laisvas pajėgumas grupės', 0, 3, '0', 0, 1, 1, 2, 0),
  ('prc_production_planning_report', '0', 'Visas pajegumas grupes', 'Visas pajėgumas grupės', 0, 4, '0', 1, 1, 1, 2, 0);
