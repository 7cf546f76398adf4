-- Name ("name surname") of the employee responsible for an order (uz.darid).
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_responsible_person //
CREATE FUNCTION fnc_get_responsible_person(p_uzid INT) RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  RETURN (SELECT TRIM(CONCAT(IFNULL(d.d_var, ''), ' ', IFNULL(d.d_pav, '')))
          FROM uz JOIN dar d ON d.darid = uz.darid WHERE uz.uzid = p_uzid);
END //
DELIMITER ;
