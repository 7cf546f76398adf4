-- Name of the main company for the main window's title (imones.pagr = 1, else the first company;
-- with no company, catalogue_login.company).
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_company_name //
CREATE FUNCTION fnc_get_company_name() RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  RETURN COALESCE((SELECT pnam_c FROM imones ORDER BY pagr DESC, im_id LIMIT 1),
                  (SELECT company FROM catalogue_login ORDER BY id LIMIT 1),
                  '');
END //
DELIMITER ;
