-- Final posting of consignor e-mail p_id against the consignor's invoice: stores the invoice number
-- and date (text as the program writes it) and marks the mail posted by employee p_darid now. A
-- mail already posted is left as it is (prc_change_invoice_number_date changes its invoice).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_post_invoice_number_date //
CREATE PROCEDURE prc_post_invoice_number_date(IN p_darid VARCHAR(20), IN p_id VARCHAR(20), IN p_invoice_number VARCHAR(50), IN p_invoice_date VARCHAR(40))
BEGIN
  DECLARE v_date DATE DEFAULT fnc_parse_date(p_invoice_date);
  IF TRIM(IFNULL(p_invoice_number, '')) = '' THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Reikia nurodyti sąskaitos-faktūros numerį.';
  END IF;
  IF v_date IS NULL THEN
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Reikia nurodyti sąskaitos-faktūros datą.';
  END IF;
  UPDATE tbl_posts_sold_cons_goods
  SET invoice_number = TRIM(p_invoice_number), invoice_date = v_date, finally_posted = 1,
      posted_darid = IF(TRIM(p_darid) REGEXP '^[0-9]+$', TRIM(p_darid), NULL), posted_date = NOW()
  WHERE id = p_id AND finally_posted = 0;
END //
DELIMITER ;
