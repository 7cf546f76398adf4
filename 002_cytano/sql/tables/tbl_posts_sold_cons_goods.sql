-- E-mails to consignors about their sold consigned goods (one row per consignor and warehouse of a
-- mail): when it was sent, the cost sum sent, and the consignor's invoice the goods were finally
-- posted against (finally_posted = 1, by posted_darid at posted_date).
CREATE TABLE IF NOT EXISTS tbl_posts_sold_cons_goods (
  id INT AUTO_INCREMENT PRIMARY KEY,
  consignor_adrid INT NOT NULL,
  warehouse_paid INT NULL,
  sent_date_time DATETIME NOT NULL,
  sent_sum DECIMAL(15,2) NOT NULL DEFAULT 0,
  invoice_number VARCHAR(50) NULL,
  invoice_date DATE NULL,
  finally_posted TINYINT NOT NULL DEFAULT 0,
  posted_darid INT NULL,
  posted_date DATETIME NULL,
  KEY (sent_date_time),
  KEY (consignor_adrid)
) DEFAULT CHARSET=utf8mb4;
