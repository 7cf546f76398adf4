-- Employees responsible for projects (uz.darid of the projects' orders) → c0 darid, c1 name.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_project_operators //
CREATE PROCEDURE prc_get_project_operators()
BEGIN
  SELECT DISTINCT d.darid, TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS vykdytojas
  FROM uz_proj p
  JOIN uz u ON u.uzid = p.uzid AND u.del_date IS NULL
  JOIN dar d ON d.darid = u.darid
  ORDER BY vykdytojas, d.darid;
END //
DELIMITER ;
