-- Records the file uploaded for an activity document: a dok_list row (original name p_pavad, name
-- on the FTP server p_failas, time now), the document's upload time, and returns the new did.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_create_new_document_path //
CREATE PROCEDURE prc_create_new_document_path(IN p_uzid VARCHAR(20), IN p_pavad VARCHAR(255), IN p_failas VARCHAR(255))
BEGIN
  DECLARE v_did INT;
  INSERT INTO dok_list (uzid, pavad, failas, pdata) VALUES (p_uzid, p_pavad, p_failas, NOW());
  SET v_did = LAST_INSERT_ID();
  UPDATE uz SET atkrovleid_dat = NOW() WHERE uzid = p_uzid;
  SELECT v_did AS did;
END //
DELIMITER ;
