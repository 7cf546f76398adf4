-- Tender state history: the state (bus, as uz.uz_eil) an order left and when.
CREATE TABLE IF NOT EXISTS uz_konkurs_bus (
  id INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NOT NULL,
  bus INT NULL,
  laikas DATETIME NULL,
  KEY (uzid)
) DEFAULT CHARSET=utf8mb4;
