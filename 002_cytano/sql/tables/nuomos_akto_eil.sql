-- Lines of a rent act: product, quantity and the fee-free days granted on it.
CREATE TABLE IF NOT EXISTS nuomos_akto_eil (
  id INT AUTO_INCREMENT PRIMARY KEY,
  akt_id INT NOT NULL,
  prid INT NOT NULL,
  kiekis DECIMAL(15,4) NOT NULL DEFAULT 0,
  nemok_dienos INT NOT NULL DEFAULT 0,
  KEY (akt_id)
) DEFAULT CHARSET=utf8mb4;
