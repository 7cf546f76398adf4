-- Time sheet marks of employees on projects (uz_proj.proj_id): per day dat one row with the
-- arrival time nuo and one with the leaving time iki (or both in one row).
CREATE TABLE IF NOT EXISTS proj_valandos (
  id INT AUTO_INCREMENT PRIMARY KEY,
  dat DATE NOT NULL,
  proj_id INT NULL,
  darid INT NOT NULL,
  nuo TIME NULL,
  iki TIME NULL,
  KEY (dat),
  KEY (darid)
) DEFAULT CHARSET=utf8mb4;
