-- Characteristics chosen for an order line (turuz.tid): value and the extra price it adds.
CREATE TABLE IF NOT EXISTS turuz_charakt (
  id INT AUTO_INCREMENT PRIMARY KEY,
  tid INT NOT NULL,
  ch_id INT NOT NULL,
  reiksme VARCHAR(255) NULL,
  kaina DECIMAL(15,2) NULL,
  KEY (tid)
) DEFAULT CHARSET=utf8mb4;
