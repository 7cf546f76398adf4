-- Signature of the consignor e-mail (rows of par_value): the employee p_darid (dar) with phone,
-- and the main company.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_manager_consignation //
CREATE PROCEDURE prc_get_manager_consignation(IN p_darid INT)
BEGIN
  SELECT CONCAT(TRIM(CONCAT(IFNULL(d.d_var, ''), ' ', IFNULL(d.d_pav, ''))), '\n',
                IF(TRIM(IFNULL(d.d_tel, '')) = '', '', CONCAT('Tel.: ', TRIM(d.d_tel), '\n'))) AS par_value
  FROM dar d WHERE d.darid = p_darid
  UNION ALL
  SELECT CONCAT(x.pnam_c, '\n')
  FROM (SELECT pnam_c FROM imones WHERE TRIM(pnam_c) <> '' ORDER BY pagr DESC, im_id LIMIT 1) x;
END //
DELIMITER ;
