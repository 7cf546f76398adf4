-- The consignor e-mail's goods (tmp_consign_email_goods) grouped by product, unit, currency and
-- cost: quantities and cost sums added, the last sale date, the document numbers joined. rec_cnt:
-- the number of grouped lines (the same on every row). Columns in the order of the goods grid.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_consign_grouped_email_sold_cons_goods //
CREATE PROCEDURE prc_consign_grouped_email_sold_cons_goods()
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
  SELECT COUNT(*) OVER () AS rec_cnt,
         product_code, add_code, product_title, unit,
         SUM(sold_quantity) AS sold_quantity,
         currency_code, cost,
         SUM(cost_sum) AS cost_sum,
         GROUP_CONCAT(DISTINCT get_document_number ORDER BY get_document_number SEPARATOR ', ') AS get_document_number,
         DATE_FORMAT(MAX(sold_date), '%Y-%m-%d') AS sold_date
  FROM tmp_consign_email_goods
  GROUP BY product_code, add_code, product_title, unit, currency_code, cost
  ORDER BY product_code, product_title, cost;
END //
DELIMITER ;
