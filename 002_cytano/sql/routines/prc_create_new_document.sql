-- Creates a new activity document (an order uz with uzpoz 'D', dated now, by the connected user's
-- session) with the next order number of the year, and returns that number (one value).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_create_new_document //
CREATE PROCEDURE prc_create_new_document()
BEGIN
  DECLARE v_nr INT;
  SELECT IFNULL(MAX(eil_nr), 0) + 1 INTO v_nr FROM uz WHERE uzpoz = 'D' AND YEAR(uzdat) = YEAR(NOW());
  INSERT INTO uz (uzpoz, uzdat, eil_nr, akt) VALUES ('D', NOW(), v_nr, 1);
  SELECT v_nr AS eiles_nr;
END //
DELIMITER ;
