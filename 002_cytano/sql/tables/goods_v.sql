-- Products: code prid, name through pr_zodynas.pr_id, kind tipas, unit gvnt.
CREATE TABLE IF NOT EXISTS goods_v (
  prid INT AUTO_INCREMENT PRIMARY KEY,
  pr_id INT NULL,
  tipas VARCHAR(10) NULL,
  gvnt VARCHAR(20) NULL,
  neto DECIMAL(15,4) NULL,
  bruto DECIMAL(15,4) NULL,
  turis DECIMAL(15,4) NULL,
  pakavimas VARCHAR(50) NULL,
  pak_kiekis DECIMAL(15,4) NULL,
  gamintojas INT NULL,
  g_kodas VARCHAR(50) NULL,
  grupe INT NULL,
  gsavik DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_d1 DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_d2 DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_d3 DECIMAL(15,4) NOT NULL DEFAULT 0,
  gkaina_int DECIMAL(15,4) NOT NULL DEFAULT 0,
  pgs_id INT NULL
) DEFAULT CHARSET=utf8mb4;
