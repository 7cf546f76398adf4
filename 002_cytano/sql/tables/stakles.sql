-- Production machines: name, inventory number, and the operation they carry out (a child group
-- pg_seima.pgs_id of the catalogue group with code OVES).
CREATE TABLE IF NOT EXISTS stakles (
  stid INT AUTO_INCREMENT PRIMARY KEY,
  pavad VARCHAR(150) NOT NULL DEFAULT '',
  inv_nr VARCHAR(50) NULL,
  chid INT NULL,
  del_date DATETIME NULL
) DEFAULT CHARSET=utf8mb4;
