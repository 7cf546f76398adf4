-- Consignors: partners who have consigned goods (stock cards sck with konsign = 1) as adrid,
-- username. p_paid -1 (or 0, empty): in any warehouse; otherwise in that warehouse.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_consignors //
CREATE PROCEDURE prc_get_consignors(IN p_paid VARCHAR(20))
BEGIN
  SELECT r.adrid, r.adrorg AS username
  FROM refadr r
  WHERE r.del_date IS NULL
    AND EXISTS (SELECT 1 FROM sck k
                WHERE k.adrid = r.adrid AND k.konsign = 1
                  AND (IFNULL(TRIM(p_paid), '') IN ('', '-1', '0') OR k.paid = TRIM(p_paid)))
  ORDER BY r.adrorg, r.adrid;
END //
DELIMITER ;
