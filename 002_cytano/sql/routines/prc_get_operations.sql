-- Kinds of bookkeeping operations: code, name (c0 value, c1 text).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_operations //
CREATE PROCEDURE prc_get_operations()
BEGIN
  SELECT o.oper_kodas AS code, o.pavad AS name FROM bu_operacijos o ORDER BY o.pavad, o.oper_kodas;
END //
DELIMITER ;
