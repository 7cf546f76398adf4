-- Product names and short descriptions in document languages (kalba 'lt', 'en', 'ru'…);
-- pr_zodynas.pr_pavad serves where a language has none.
CREATE TABLE IF NOT EXISTS pr_zodynas_kalb (
  pr_id INT NOT NULL,
  kalba VARCHAR(5) NOT NULL,
  pr_pavad VARCHAR(255) NOT NULL DEFAULT '',
  trump_apras VARCHAR(500) NULL,
  PRIMARY KEY (pr_id, kalba)
) DEFAULT CHARSET=utf8mb4;
