-- Number of an order as shown: its uznum (taken from uz when p_uznum is NULL), else p_default
-- (callers pass the uzid).
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_order_number //
CREATE FUNCTION fnc_get_order_number(p_uzid INT, p_uznum VARCHAR(50), p_default INT) RETURNS VARCHAR(50) CHARSET utf8mb4
READS SQL DATA
BEGIN
  DECLARE v_num VARCHAR(50);
  SET v_num = IF(p_uznum IS NULL, (SELECT uznum FROM uz WHERE uzid = p_uzid), p_uznum);
  RETURN IF(IFNULL(TRIM(v_num), '') = '', CAST(IFNULL(p_default, p_uzid) AS CHAR), TRIM(v_num));
END //
DELIMITER ;
