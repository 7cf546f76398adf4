-- Monthly figures of a work (turuz.tid): men is the first day of the month; p_kiekis the quantity
-- planned for the month, atl_kiekis the quantity accepted (acted) for it. The quantity actually
-- done comes from turuz_diena.kiekis.
CREATE TABLE IF NOT EXISTS turuz_menuo (
  id INT AUTO_INCREMENT PRIMARY KEY,
  tid INT NOT NULL,
  men DATE NOT NULL,
  p_kiekis DECIMAL(15,4) NOT NULL DEFAULT 0,
  atl_kiekis DECIMAL(15,4) NOT NULL DEFAULT 0,
  UNIQUE KEY (tid, men)
) DEFAULT CHARSET=utf8mb4;
