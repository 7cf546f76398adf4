-- Default collation of a database (DB.DatabaseCollation): one row, col0.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_db_def_coll_name //
CREATE PROCEDURE prc_get_db_def_coll_name(IN p_database VARCHAR(64))
BEGIN
  SELECT COALESCE(
    (SELECT DEFAULT_COLLATION_NAME FROM information_schema.SCHEMATA
      WHERE SCHEMA_NAME = IF(IFNULL(TRIM(p_database), '') = '', DATABASE(), TRIM(p_database)) LIMIT 1),
    @@collation_database) AS collation_name;
END //
DELIMITER ;
