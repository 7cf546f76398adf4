-- Subgroups of a job group with the names of their three columns in
-- prc_production_planning_report → pr_id, Pogrupis (subgroup name), Apkrova, Laisvas_Pajegumas,
-- Visas_Pajegumas (column names: load, free and full capacity).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_catalog_group_subgroups_with_capacities //
CREATE PROCEDURE prc_get_catalog_group_subgroups_with_capacities(IN p_pg_id VARCHAR(20))
BEGIN
  SELECT pr_id, pavad AS Pogrupis,
         CONCAT(pavad, ' apkrova') AS Apkrova,
         CONCAT(pavad, ' laisvas') AS Laisvas_Pajegumas,
         CONCAT(pavad, ' visas') AS Visas_Pajegumas
  FROM gam_pogrupiai WHERE pg_id = p_pg_id ORDER BY eil_nr, pr_id;
END //
DELIMITER ;
