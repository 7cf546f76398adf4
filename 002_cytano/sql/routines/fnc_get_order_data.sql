-- Date of an order as 'yyyy-mm-dd'.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_order_data //
CREATE FUNCTION fnc_get_order_data(p_uzid INT) RETURNS VARCHAR(10) CHARSET utf8mb4
READS SQL DATA
BEGIN
  RETURN (SELECT DATE_FORMAT(uzdat, '%Y-%m-%d') FROM uz WHERE uzid = p_uzid);
END //
DELIMITER ;
