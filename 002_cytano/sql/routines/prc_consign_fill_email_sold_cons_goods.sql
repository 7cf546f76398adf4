-- Adds one selected grid line to the consignor e-mail's goods (tmp_consign_email_goods, see
-- prc_consign_prepare_email_goods). All values come as text: numbers with '.' or ',', the date as
-- the program writes it (the sale document's date when unreadable), text with quotes possibly
-- doubled. The consignor and warehouse come from the stock card and document. A line already
-- added (same scdid) is not added twice.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_consign_fill_email_sold_cons_goods //
CREATE PROCEDURE prc_consign_fill_email_sold_cons_goods(IN p_scnid VARCHAR(20), IN p_scdid VARCHAR(20), IN p_sckid VARCHAR(20),
  IN p_product_code VARCHAR(255), IN p_add_code VARCHAR(255), IN p_product_title VARCHAR(500), IN p_unit VARCHAR(50),
  IN p_sold_quantity VARCHAR(40), IN p_currency_code VARCHAR(10), IN p_cost VARCHAR(40), IN p_cost_sum VARCHAR(40),
  IN p_get_document_number VARCHAR(255), IN p_sold_date VARCHAR(40))
BEGIN
  DECLARE v_scnid INT DEFAULT IF(TRIM(p_scnid) REGEXP '^[0-9]+$', TRIM(p_scnid), NULL);
  DECLARE v_scdid INT DEFAULT IF(TRIM(p_scdid) REGEXP '^[0-9]+$', TRIM(p_scdid), NULL);
  DECLARE v_sckid INT DEFAULT IF(TRIM(p_sckid) REGEXP '^[0-9]+$', TRIM(p_sckid), NULL);
  DECLARE v_qty VARCHAR(40) DEFAULT REPLACE(REPLACE(TRIM(p_sold_quantity), ' ', ''), ',', '.');
  DECLARE v_cost VARCHAR(40) DEFAULT REPLACE(REPLACE(TRIM(p_cost), ' ', ''), ',', '.');
  DECLARE v_sum VARCHAR(40) DEFAULT REPLACE(REPLACE(TRIM(p_cost_sum), ' ', ''), ',', '.');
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
  IF v_scdid IS NULL OR NOT EXISTS (SELECT 1 FROM tmp_consign_email_goods t WHERE t.scdid = v_scdid) THEN
    INSERT INTO tmp_consign_email_goods (consignor_adrid, warehouse_paid, scnid, scdid, sckid, product_code, add_code,
      product_title, unit, sold_quantity, currency_code, cost, cost_sum, sold_date, get_document_number)
    SELECT COALESCE((SELECT k.adrid FROM sck k WHERE k.sckid = v_sckid), @consign_email_adrid),
           COALESCE((SELECT n.paid FROM scn n WHERE n.scnid = v_scnid), @consign_email_paid),
           v_scnid, v_scdid, v_sckid,
           LEFT(REPLACE(REPLACE(IFNULL(p_product_code, ''), '''''', ''''), '""', '"'), 50),
           LEFT(REPLACE(REPLACE(IFNULL(p_add_code, ''), '''''', ''''), '""', '"'), 50),
           LEFT(REPLACE(REPLACE(IFNULL(p_product_title, ''), '''''', ''''), '""', '"'), 255),
           LEFT(REPLACE(REPLACE(IFNULL(p_unit, ''), '''''', ''''), '""', '"'), 20),
           IF(v_qty REGEXP '^-?[0-9]+([.][0-9]+)?$', v_qty, 0),
           LEFT(TRIM(IFNULL(p_currency_code, '')), 3),
           IF(v_cost REGEXP '^-?[0-9]+([.][0-9]+)?$', v_cost, 0),
           IF(v_sum REGEXP '^-?[0-9]+([.][0-9]+)?$', v_sum, 0),
           COALESCE(fnc_parse_date(p_sold_date), (SELECT n.scndat FROM scn n WHERE n.scnid = v_scnid)),
           LEFT(REPLACE(REPLACE(IFNULL(p_get_document_number, ''), '''''', ''''), '""', '"'), 50);
  END IF;
END //
DELIMITER ;
