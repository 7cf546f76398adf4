-- A PROCEDURE despite its name (the positions form calls it with an OUT parameter): the operation
-- (an_darb.chid) behind an operation column "op_<chid>" of the operations grids → o_chid, 0 when
-- the column is not an operation of the OVES group.
DELIMITER //
DROP PROCEDURE IF EXISTS fnc_an_darb_chid_by_column_name //
CREATE PROCEDURE fnc_an_darb_chid_by_column_name(IN p_column_name VARCHAR(255), OUT o_chid INT)
BEGIN
  SET o_chid = 0;
  IF TRIM(IFNULL(p_column_name, '')) REGEXP '^op_[0-9]+$' THEN
    SELECT IFNULL(MAX(c.pgs_id), 0) INTO o_chid
    FROM pg_seima c
    JOIN pg_seima o ON o.pgs_id = c.parent_id AND o.kodas = 'OVES' AND o.del_date IS NULL
    WHERE c.del_date IS NULL AND c.pgs_id = CAST(SUBSTRING(TRIM(p_column_name), 4) AS UNSIGNED);
  END IF;
END //
DELIMITER ;
