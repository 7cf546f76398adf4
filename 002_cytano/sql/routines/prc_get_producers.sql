-- Producers: partners named as the producer of a product (goods_v.gamintojas) as adrid, g_pavad.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_producers //
CREATE PROCEDURE prc_get_producers()
BEGIN
  SELECT r.adrid, r.adrorg AS g_pavad
  FROM refadr r
  WHERE r.del_date IS NULL
    AND EXISTS (SELECT 1 FROM goods_v g WHERE g.gamintojas = r.adrid)
  ORDER BY r.adrorg, r.adrid;
END //
DELIMITER ;
