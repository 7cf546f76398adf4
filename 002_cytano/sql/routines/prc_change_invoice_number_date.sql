-- Changes the consignor's invoice number and date of consignor e-mail p_id (date as text as the
-- program writes it; empty clears it).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_change_invoice_number_date //
CREATE PROCEDURE prc_change_invoice_number_date(IN p_id VARCHAR(20), IN p_invoice_number VARCHAR(50), IN p_invoice_date VARCHAR(40))
BEGIN
  DECLARE v_date DATE DEFAULT fnc_parse_date(p_invoice_date);
  IF TRIM(IFNULL(p_invoice_date, '')) <> '' AND v_date IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Neteisinga sąskaitos-faktūros data.';
  END IF;
  UPDATE tbl_posts_sold_cons_goods
  SET invoice_number = TRIM(IFNULL(p_invoice_number, '')), invoice_date = v_date
  WHERE id = p_id;
END //
DELIMITER ;
