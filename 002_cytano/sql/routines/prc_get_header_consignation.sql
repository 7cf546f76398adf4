-- Header lines of the consignor e-mail (rows of par_value): the consignor p_adrid (label: parameter
-- tbConsignorName, default 'Konsignantas'), the warehouse p_paid when one is given, and the seller
-- (parameter tbSellerName, else the main company).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_header_consignation //
CREATE PROCEDURE prc_get_header_consignation(IN p_adrid INT, IN p_paid INT)
BEGIN
  DECLARE v_seller TEXT DEFAULT NULLIF(TRIM(fnc_get_parameter_value('tbSellerName', '')), '');
  IF v_seller IS NULL THEN
    SELECT NULLIF(TRIM(pnam_c), '') INTO v_seller FROM imones ORDER BY pagr DESC, im_id LIMIT 1;
  END IF;
  SELECT CONCAT(IFNULL(NULLIF(TRIM(fnc_get_parameter_value('tbConsignorName', '')), ''), 'Konsignantas'), ': ', r.adrorg, '\n') AS par_value
  FROM refadr r WHERE r.adrid = p_adrid
  UNION ALL
  SELECT CONCAT('Sandėlis: ', s.pavad, '\n') FROM sandeliai s WHERE s.paid = p_paid AND p_paid > 0
  UNION ALL
  SELECT CONCAT('Pardavėjas: ', v_seller, '\n') FROM DUAL WHERE v_seller IS NOT NULL
  UNION ALL
  SELECT '\n';
END //
DELIMITER ;
