-- Ids of a job group's subgroups, in the same order as the capacity grid's editable columns
-- (prc_production_capacity) → pr_id.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_job_subgroups //
CREATE PROCEDURE prc_job_subgroups(IN p_pg_id VARCHAR(20))
BEGIN
  SELECT pr_id FROM gam_pogrupiai WHERE pg_id = p_pg_id ORDER BY eil_nr, pr_id;
END //
DELIMITER ;
