-- 1 when the employee is an administrator (dar.adminas), else 0.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_ar_adminas //
CREATE FUNCTION fnc_ar_adminas(p_darid VARCHAR(20)) RETURNS INT
READS SQL DATA
BEGIN
  RETURN IFNULL((SELECT MAX(adminas) FROM dar WHERE darid = p_darid AND del_date IS NULL), 0);
END //
DELIMITER ;
