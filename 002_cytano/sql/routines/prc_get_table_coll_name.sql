-- Collation of a table (DB.TableCollation): one row, col0. The given database first, else the
-- connected one; a table not found gives the database's default collation.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_table_coll_name //
CREATE PROCEDURE prc_get_table_coll_name(IN p_database VARCHAR(64), IN p_table VARCHAR(64))
BEGIN
  SELECT COALESCE(
    (SELECT TABLE_COLLATION FROM information_schema.TABLES
      WHERE TABLE_SCHEMA = IF(IFNULL(TRIM(p_database), '') = '', DATABASE(), TRIM(p_database))
        AND TABLE_NAME = TRIM(p_table) LIMIT 1),
    (SELECT TABLE_COLLATION FROM information_schema.TABLES
      WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = TRIM(p_table) LIMIT 1),
    @@collation_database) AS collation_name;
END //
DELIMITER ;
