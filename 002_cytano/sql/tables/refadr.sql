-- Address book of partners. adrorg: organisation name, sal_kodas: country (salis),
-- tiekejas = 1 for suppliers.
-- E-mail: adremail general, vad_email the leader's, atsak_email the responsible person's (several
-- addresses separated by ';' or ',').
CREATE TABLE IF NOT EXISTS refadr (
  adrid INT AUTO_INCREMENT PRIMARY KEY,
  adrorg VARCHAR(255) NOT NULL DEFAULT '',
  adrimk VARCHAR(50) NULL,
  adrpvmk VARCHAR(50) NULL,
  sal_kodas VARCHAR(5) NULL,
  tiekejas TINYINT NOT NULL DEFAULT 0,
  del_date DATETIME NULL,
  adradr VARCHAR(255) NULL,
  adrasm VARCHAR(150) NULL,
  adremail VARCHAR(255) NULL,
  vad_email VARCHAR(255) NULL,
  atsak_email VARCHAR(255) NULL
) DEFAULT CHARSET=utf8mb4;
