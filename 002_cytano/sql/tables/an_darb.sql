-- Operations done on order lines: order uzid, line tid (turuz), operation chid (a child group of
-- the catalogue group with code OVES), machine stid (stakles), worker darid, day, quantity done and
-- hours worked.
CREATE TABLE IF NOT EXISTS an_darb (
  id INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NOT NULL,
  tid INT NOT NULL,
  chid INT NOT NULL,
  stid INT NULL,
  darid INT NULL,
  data DATE NOT NULL,
  kiekis DECIMAL(15,4) NOT NULL DEFAULT 0,
  laikas DECIMAL(10,2) NOT NULL DEFAULT 0,
  KEY (uzid, tid),
  KEY (chid),
  KEY (stid, data)
) DEFAULT CHARSET=utf8mb4;
