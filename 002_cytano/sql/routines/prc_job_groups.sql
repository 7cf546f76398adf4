-- Production job groups for the capacity and planning forms → pg_id, pavad.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_job_groups //
CREATE PROCEDURE prc_job_groups()
BEGIN
  SELECT pg_id, pavad FROM gam_grupes ORDER BY eil_nr, pavad, pg_id;
END //
DELIMITER ;
