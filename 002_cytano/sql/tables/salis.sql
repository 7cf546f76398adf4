-- Countries; unions = 'eu' for European Union members.
CREATE TABLE IF NOT EXISTS salis (
  sal_kodas VARCHAR(5) NOT NULL PRIMARY KEY,
  sal_pavad VARCHAR(100) NOT NULL DEFAULT '',
  unions VARCHAR(20) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
