-- Name of the customer of an order (uz.adrid_g): the partner's organisation name, else its
-- customer name.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_clients_name //
CREATE FUNCTION fnc_get_clients_name(p_uzid INT) RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  RETURN (SELECT COALESCE(NULLIF(TRIM(r.adrorg), ''), c.username)
          FROM uz
          LEFT JOIN refadr r ON r.adrid = uz.adrid_g
          LEFT JOIN uzsakovai c ON c.adrid = uz.adrid_g
          WHERE uz.uzid = p_uzid);
END //
DELIMITER ;
