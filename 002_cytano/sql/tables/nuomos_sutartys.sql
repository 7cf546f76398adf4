-- Rent contracts with customers; galioja_iki NULL = open-ended.
CREATE TABLE IF NOT EXISTS nuomos_sutartys (
  sut_id INT AUTO_INCREMENT PRIMARY KEY,
  adrid INT NOT NULL,
  sut_nr VARCHAR(50) NOT NULL DEFAULT '',
  sut_data DATE NOT NULL,
  galioja_iki DATE NULL,
  del_date DATETIME NULL,
  KEY (adrid)
) DEFAULT CHARSET=utf8mb4;
