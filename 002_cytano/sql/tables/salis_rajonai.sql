-- Regions of a country.
CREATE TABLE IF NOT EXISTS salis_rajonai (
  raj_id INT AUTO_INCREMENT PRIMARY KEY,
  sal_kodas VARCHAR(5) NOT NULL DEFAULT '',
  raj_pavad VARCHAR(100) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
