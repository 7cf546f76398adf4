-- Notional units one piece of a product (goods_v.prid) takes from a subgroup (gam_pogrupiai.pr_id).
CREATE TABLE IF NOT EXISTS gam_normos (
  prid INT NOT NULL,
  pr_id INT NOT NULL,
  vienetai DECIMAL(15,4) NOT NULL DEFAULT 0,
  PRIMARY KEY (prid, pr_id)
) DEFAULT CHARSET=utf8mb4;
