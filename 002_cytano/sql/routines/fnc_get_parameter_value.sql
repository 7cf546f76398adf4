-- The value of a parameter (acc_tbl_parameters) for employee p_darid: the employee's own value
-- first (computer-independent before computer-bound), then the global one, then any. No row or
-- 'NULL': NULL.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_parameter_value //
CREATE FUNCTION fnc_get_parameter_value(p_code VARCHAR(100), p_darid VARCHAR(20)) RETURNS TEXT CHARSET utf8mb4
READS SQL DATA
BEGIN
  DECLARE v TEXT CHARSET utf8mb4 DEFAULT NULL;
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET v = NULL;
  SELECT par_value INTO v
  FROM acc_tbl_parameters
  WHERE code = p_code
  ORDER BY (darid = IFNULL(p_darid, '') AND darid <> '') DESC, (darid = '') DESC, (computer = '') DESC
  LIMIT 1;
  RETURN IF(UPPER(TRIM(IFNULL(v, ''))) = 'NULL', NULL, v);
END //
DELIMITER ;
