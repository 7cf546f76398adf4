-- Customers (refadr.adrid) with their display name and importance (zod_svarba.mz_id).
CREATE TABLE IF NOT EXISTS uzsakovai (
  adrid INT NOT NULL PRIMARY KEY,
  username VARCHAR(255) NOT NULL DEFAULT '',
  mz_id INT NULL
) DEFAULT CHARSET=utf8mb4;
