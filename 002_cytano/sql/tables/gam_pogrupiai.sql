-- Subgroups (work centres) of a production job group (gam_grupes.pg_id); pajegumas: the default
-- weekly capacity in notional units, used for weeks without their own row in gam_pajegumai.
CREATE TABLE IF NOT EXISTS gam_pogrupiai (
  pr_id INT AUTO_INCREMENT PRIMARY KEY,
  pg_id INT NOT NULL,
  pavad VARCHAR(150) NOT NULL DEFAULT '',
  eil_nr INT NOT NULL DEFAULT 0,
  pajegumas INT NOT NULL DEFAULT 0,
  KEY (pg_id)
) DEFAULT CHARSET=utf8mb4;
