-- Default character set of a database (DB.DatabaseCharset): one row, col0.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_db_def_charset_name //
CREATE PROCEDURE prc_get_db_def_charset_name(IN p_database VARCHAR(64))
BEGIN
  SELECT COALESCE(
    (SELECT DEFAULT_CHARACTER_SET_NAME FROM information_schema.SCHEMATA
      WHERE SCHEMA_NAME = IF(IFNULL(TRIM(p_database), '') = '', DATABASE(), TRIM(p_database)) LIMIT 1),
    @@character_set_database) AS charset_name;
END //
DELIMITER ;
