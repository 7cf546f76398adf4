-- Order lines: product (goods_v.prid) and quantity tkiek; paj_kiek / paj_dat: quantity posted
-- (received into the warehouse) and the date it was posted.
-- Works of an estimate (uz_proj_etap.uzid): section sk_eil_nr / skyrius, unit price tkaina,
-- price formula gformule.
CREATE TABLE IF NOT EXISTS turuz (
  tid INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NOT NULL,
  prid INT NULL,
  tkiek DECIMAL(15,4) NOT NULL DEFAULT 0,
  paj_kiek DECIMAL(15,4) NOT NULL DEFAULT 0,
  paj_dat DATE NULL,
  del_date DATETIME NULL,
  tkaina DECIMAL(15,4) NOT NULL DEFAULT 0,
  tnuol DECIMAL(7,2) NOT NULL DEFAULT 0,
  tpvm DECIMAL(7,2) NOT NULL DEFAULT 21,
  ttipas TINYINT NOT NULL DEFAULT 0,
  KEY (uzid),
  sk_eil_nr INT NOT NULL DEFAULT 0,
  skyrius VARCHAR(255) NULL,
  gformule VARCHAR(255) NULL
) DEFAULT CHARSET=utf8mb4;
