-- Chart of accounts (sąskaitų planas): code and name.
CREATE TABLE IF NOT EXISTS bu_saskaitos (
  sask_kodas VARCHAR(20) NOT NULL PRIMARY KEY,
  pavad VARCHAR(255) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
