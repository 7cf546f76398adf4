-- Employees who are sellers of projects (uz_proj.p_darid): darid, employee.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_employees_pr //
CREATE PROCEDURE prc_get_employees_pr()
BEGIN
  SELECT d.darid, TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS employee
  FROM dar d
  WHERE d.del_date IS NULL
    AND EXISTS (SELECT 1 FROM uz_proj p WHERE p.p_darid = d.darid)
  ORDER BY employee, d.darid;
END //
DELIMITER ;
