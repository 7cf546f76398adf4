-- Contact person of the customer of an order (refadr.adrasm of uz.adrid_g).
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_clients_responsible_person //
CREATE FUNCTION fnc_get_clients_responsible_person(p_uzid INT) RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  RETURN (SELECT r.adrasm FROM uz JOIN refadr r ON r.adrid = uz.adrid_g WHERE uz.uzid = p_uzid);
END //
DELIMITER ;
