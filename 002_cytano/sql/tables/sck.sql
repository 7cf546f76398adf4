-- Stock cards: product (goods_v.prid) in a warehouse (sandeliai.paid).
CREATE TABLE IF NOT EXISTS sck (
  sckid INT AUTO_INCREMENT PRIMARY KEY,
  prid INT NOT NULL,
  paid INT NULL,
  KEY (prid)
) DEFAULT CHARSET=utf8mb4;
