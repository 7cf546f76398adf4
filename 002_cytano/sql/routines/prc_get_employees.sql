-- Employees not deleted: darid, employee ("surname name"; c0 value, c1 text).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_employees //
CREATE PROCEDURE prc_get_employees()
BEGIN
  SELECT d.darid, TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS employee
  FROM dar d
  WHERE d.del_date IS NULL
  ORDER BY employee, d.darid;
END //
DELIMITER ;
