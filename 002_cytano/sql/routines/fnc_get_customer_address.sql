-- Address of a partner (refadr.adradr).
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_customer_address //
CREATE FUNCTION fnc_get_customer_address(p_adrid INT) RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  RETURN (SELECT IFNULL(r.adradr, '') FROM refadr r WHERE r.adrid = p_adrid);
END //
DELIMITER ;
