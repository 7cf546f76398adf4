-- The sold consigned goods reported in a consignor e-mail (post_id = tbl_posts_sold_cons_goods.id):
-- the sale document line (scnid, scdid) and stock card (sckid) with the values sent. Deleting a mail
-- deletes its lines (frmConsignation1 deletes the mail only), so its goods can be mailed again.
CREATE TABLE IF NOT EXISTS tbl_sold_cons_goods (
  id INT AUTO_INCREMENT PRIMARY KEY,
  post_id INT NOT NULL,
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
  get_document_number VARCHAR(50) NOT NULL DEFAULT '',
  KEY (post_id),
  KEY (scdid),
  FOREIGN KEY (post_id) REFERENCES tbl_posts_sold_cons_goods (id) ON DELETE CASCADE
) DEFAULT CHARSET=utf8mb4;
