-- Opening of the consignor e-mail (rows of par_value, joined as they stand): the greeting
-- (parameter rtbSalute, default 'Laba diena,') and the period p_date_from..p_date_to of the sales.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_salute_consignation //
CREATE PROCEDURE prc_get_salute_consignation(IN p_date_from VARCHAR(30), IN p_date_to VARCHAR(30))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_date_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_date_to);
  SELECT CONCAT(IFNULL(NULLIF(TRIM(fnc_get_parameter_value('rtbSalute', '')), ''), 'Laba diena,'), '\n\n') AS par_value
  UNION ALL
  SELECT CONCAT('Informuojame, kad',
                IF(v_from IS NULL AND v_to IS NULL, '',
                   CONCAT(' laikotarpiu', IF(v_from IS NULL, '', CONCAT(' nuo ', DATE_FORMAT(v_from, '%Y-%m-%d'))),
                          IF(v_to IS NULL, '', CONCAT(' iki ', DATE_FORMAT(v_to, '%Y-%m-%d'))))),
                ' buvo parduotos šios Jūsų konsignacinės prekės.\n\n');
END //
DELIMITER ;
