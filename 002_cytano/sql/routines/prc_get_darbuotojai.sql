-- Employees who ordered tools and machines (filter of FormMechGraph) → c0 darid, c1 name:
-- every employee not deleted.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_darbuotojai //
CREATE PROCEDURE prc_get_darbuotojai()
BEGIN
  SELECT d.darid, TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS darbuotojas
  FROM dar d
  WHERE d.del_date IS NULL
  ORDER BY darbuotojas, d.darid;
END //
DELIMITER ;
