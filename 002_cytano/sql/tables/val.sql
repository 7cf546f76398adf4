-- Currencies: code valkod, name valiuta, the word for its cents valdec.
CREATE TABLE IF NOT EXISTS val (
  valid INT AUTO_INCREMENT PRIMARY KEY,
  valkod VARCHAR(3) NOT NULL DEFAULT '',
  valiuta VARCHAR(100) NOT NULL DEFAULT '',
  valdec VARCHAR(50) NULL,
  del_date DATETIME NULL
) DEFAULT CHARSET=utf8mb4;
