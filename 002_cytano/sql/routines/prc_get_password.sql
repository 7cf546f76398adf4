-- The numbered password (slaptazodziai) that frmCheckPassword compares with → pswd.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_password //
CREATE PROCEDURE prc_get_password(IN p_nr VARCHAR(20))
BEGIN
  SELECT pswd FROM slaptazodziai WHERE nr = p_nr;
END //
DELIMITER ;
