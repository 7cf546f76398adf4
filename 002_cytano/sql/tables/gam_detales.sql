-- Bill of materials: a product (goods_v.prid) is made of det_kiekis details named detale, each
-- detail taking sanaudos units of the material prid_m (goods_v.prid).
CREATE TABLE IF NOT EXISTS gam_detales (
  id INT AUTO_INCREMENT PRIMARY KEY,
  prid INT NOT NULL,
  detale VARCHAR(255) NOT NULL DEFAULT '',
  det_kiekis DECIMAL(15,4) NOT NULL DEFAULT 1,
  prid_m INT NOT NULL,
  sanaudos DECIMAL(15,4) NOT NULL DEFAULT 0,
  KEY (prid)
) DEFAULT CHARSET=utf8mb4;
