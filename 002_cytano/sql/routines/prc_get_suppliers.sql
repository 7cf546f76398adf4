-- Suppliers (refadr.tiekejas = 1, not deleted): adrid, username.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_suppliers //
CREATE PROCEDURE prc_get_suppliers()
BEGIN
  SELECT r.adrid, r.adrorg AS username
  FROM refadr r
  WHERE r.tiekejas = 1 AND r.del_date IS NULL
  ORDER BY r.adrorg, r.adrid;
END //
DELIMITER ;
