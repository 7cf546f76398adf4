-- Address book of partners. adrorg: organisation name, sal_kodas: country (salis),
-- tiekejas = 1 for suppliers.
CREATE TABLE IF NOT EXISTS refadr (
  adrid INT AUTO_INCREMENT PRIMARY KEY,
  adrorg VARCHAR(255) NOT NULL DEFAULT '',
  adrimk VARCHAR(50) NULL,
  adrpvmk VARCHAR(50) NULL,
  sal_kodas VARCHAR(5) NULL,
  tiekejas TINYINT NOT NULL DEFAULT 0,
  del_date DATETIME NULL,
  adradr VARCHAR(255) NULL,
  adrasm VARCHAR(150) NULL
) DEFAULT CHARSET=utf8mb4;
