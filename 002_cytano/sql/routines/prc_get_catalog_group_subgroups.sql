-- Subgroups (work centres) of a production job group, in the order of the capacity grid's columns
-- → pr_id, pavad.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_catalog_group_subgroups //
CREATE PROCEDURE prc_get_catalog_group_subgroups(IN p_pg_id VARCHAR(20))
BEGIN
  SELECT pr_id, pavad FROM gam_pogrupiai WHERE pg_id = p_pg_id ORDER BY eil_nr, pr_id;
END //
DELIMITER ;
