-- Rates of a norm (atl_norm.id = nid) valid from data_nuo: hourly rate ga_no. Rows with darid NULL
-- are the category's rate; a row with a darid puts that employee into the category from data_nuo
-- (ga_no, when above 0, is then the employee's own rate).
CREATE TABLE IF NOT EXISTS atl_norm_gal (
  id INT AUTO_INCREMENT PRIMARY KEY,
  nid INT NOT NULL,
  data_nuo DATETIME NOT NULL,
  ga_no DECIMAL(15,4) NOT NULL DEFAULT 0,
  darid INT NULL,
  KEY (nid),
  KEY (darid)
) DEFAULT CHARSET=utf8mb4;
