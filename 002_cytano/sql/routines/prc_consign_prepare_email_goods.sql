-- Starts the goods table of a consignor e-mail: the session's temporary table
-- tmp_consign_email_goods is made empty (created when missing). prc_consign_fill_email_sold_cons_goods
-- adds the selected lines, prc_consign_grouped_email_sold_cons_goods reads them grouped and
-- prc_consign_post_email_goods stores them as sent; all on the same connection. p_adrid / p_paid:
-- the consignor and warehouse of the mail, used for lines whose stock card or document does not
-- tell them.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_consign_prepare_email_goods //
CREATE PROCEDURE prc_consign_prepare_email_goods(IN p_adrid INT, IN p_paid INT)
BEGIN
  CREATE TEMPORARY TABLE IF NOT EXISTS tmp_consign_email_goods (
    id INT AUTO_INCREMENT PRIMARY KEY,
    consignor_adrid INT NULL,
    warehouse_paid INT NULL,
    scnid INT NULL,
    scdid INT NULL,
    sckid INT NULL,
    product_code VARCHAR(50) NOT NULL DEFAULT '',
    add_code VARCHAR(50) NOT NULL DEFAULT '',
    product_title VARCHAR(255) NOT NULL DEFAULT '',
    unit VARCHAR(20) NOT NULL DEFAULT '',
    sold_quantity DECIMAL(15,4) NOT NULL DEFAULT 0,
    currency_code VARCHAR(3) NOT NULL DEFAULT '',
    cost DECIMAL(15,4) NOT NULL DEFAULT 0,
    cost_sum DECIMAL(15,2) NOT NULL DEFAULT 0,
    sold_date DATE NULL,
    get_document_number VARCHAR(50) NOT NULL DEFAULT ''
  ) DEFAULT CHARSET=utf8mb4;
  DELETE FROM tmp_consign_email_goods;
  SET @consign_email_adrid = IF(p_adrid > 0, p_adrid, NULL);
  SET @consign_email_paid = IF(p_paid > 0, p_paid, NULL);
END //
DELIMITER ;
