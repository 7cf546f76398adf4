-- Working days of an order (uz.uzid).
CREATE TABLE IF NOT EXISTS darbo_laikas (
  id INT AUTO_INCREMENT PRIMARY KEY,
  data DATE NOT NULL,
  uzid INT NULL,
  KEY (data)
) DEFAULT CHARSET=utf8mb4;
