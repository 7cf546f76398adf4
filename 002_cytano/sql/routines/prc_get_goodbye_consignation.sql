-- Closing of the consignor e-mail (rows of par_value): parameter rtbGoodBye, default 'Pagarbiai,'.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_goodbye_consignation //
CREATE PROCEDURE prc_get_goodbye_consignation()
BEGIN
  SELECT CONCAT('\n\n', IFNULL(NULLIF(TRIM(fnc_get_parameter_value('rtbGoodBye', '')), ''), 'Pagarbiai,'), '\n') AS par_value;
END //
DELIMITER ;
