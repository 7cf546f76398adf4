-- Projects (tenders) of an order: name, offer value, seller (p_darid), service, region, market,
-- probability, link.
-- spalva: the project's colour in the tools and machines schedule (RGB as an integer).
CREATE TABLE IF NOT EXISTS uz_proj (
  proj_id INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NOT NULL,
  proj_pavad VARCHAR(255) NOT NULL DEFAULT '',
  verte DECIMAL(15,2) NULL,
  p_darid INT NULL,
  zp_id INT NULL,
  raj_id INT NULL,
  zr_id INT NULL,
  tikim VARCHAR(50) NULL,
  nuoroda VARCHAR(255) NULL,
  sut_dt DATE NULL,
  proj_pav VARCHAR(255) NULL,
  kategorija VARCHAR(20) NULL,
  proj_ppra DATE NULL,
  proj_ppab DATE NULL,
  KEY (uzid),
  spalva INT NULL
) DEFAULT CHARSET=utf8mb4;
