-- Components of a work (turuz.tid): product prid_k (labour, machine or material by goods_v.tipas),
-- quantity per unit of the work gkkiek and its unit price gcent.
CREATE TABLE IF NOT EXISTS uz_komp (
  id INT AUTO_INCREMENT PRIMARY KEY,
  tid INT NOT NULL,
  prid_k INT NOT NULL,
  gkkiek DECIMAL(15,4) NOT NULL DEFAULT 0,
  gcent DECIMAL(15,4) NOT NULL DEFAULT 0,
  KEY (tid)
) DEFAULT CHARSET=utf8mb4;
