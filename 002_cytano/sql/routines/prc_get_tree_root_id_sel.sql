-- The id of a tree's root row: SELECT p_id_col AS root_id FROM p_table WHERE p_code_col = p_code
-- (for the catalogue: 'pg_seima', 'kodas', 'pgs_id', 'root'). The names may hold only letters,
-- digits and '_'; the code value goes in as a parameter. No row: an empty result (the tree then
-- starts from the top-level rows).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_tree_root_id_sel //
CREATE PROCEDURE prc_get_tree_root_id_sel(IN p_table VARCHAR(64), IN p_code_col VARCHAR(64), IN p_id_col VARCHAR(64), IN p_code VARCHAR(100))
BEGIN
  IF NOT (p_table REGEXP '^[A-Za-z0-9_]+$' AND p_code_col REGEXP '^[A-Za-z0-9_]+$' AND p_id_col REGEXP '^[A-Za-z0-9_]+$') THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'prc_get_tree_root_id_sel: netinkamas lentelės ar stulpelio vardas';
  END IF;
  SET @tree_root_sql = CONCAT('SELECT `', p_id_col, '` AS root_id FROM `', p_table, '` WHERE `', p_code_col, '` = ? ORDER BY `', p_id_col, '` LIMIT 1');
  SET @tree_root_code = p_code;
  PREPARE stmt FROM @tree_root_sql;
  EXECUTE stmt USING @tree_root_code;
  DEALLOCATE PREPARE stmt;
END //
DELIMITER ;
