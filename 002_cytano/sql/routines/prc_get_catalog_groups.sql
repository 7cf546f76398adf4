-- Catalogue groups a report can break its sums down by (frmProductionProfitabilityReport): every
-- catalogue group except the root and the operation workflow (OVES and its operations)
-- → pgs_id, col_name (the report column of the group, "grp_<pgs_id>"), pavad.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_catalog_groups //
CREATE PROCEDURE prc_get_catalog_groups()
BEGIN
  SELECT g.pgs_id, CONCAT('grp_', g.pgs_id) AS col_name, g.pavad
  FROM pg_seima g
  LEFT JOIN pg_seima pa ON pa.pgs_id = g.parent_id
  WHERE g.del_date IS NULL AND g.kodas NOT IN ('root', 'OVES') AND IFNULL(pa.kodas, '') <> 'OVES'
  ORDER BY g.eil_nr, g.pavad, g.pgs_id;
END //
DELIMITER ;
