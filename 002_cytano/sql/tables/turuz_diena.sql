-- Work done on an order per day: order (uz.uzid), order line (turuz.tid), day, hours (laikas).
-- kiekis: quantity of the work done that day.
CREATE TABLE IF NOT EXISTS turuz_diena (
  id INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NULL,
  tid INT NULL,
  diena DATE NOT NULL,
  laikas DECIMAL(10,2) NOT NULL DEFAULT 0,
  KEY (uzid, diena),
  KEY (tid),
  kiekis DECIMAL(15,4) NOT NULL DEFAULT 0
) DEFAULT CHARSET=utf8mb4;
