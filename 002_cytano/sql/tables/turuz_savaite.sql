-- Weekly plan of a work (turuz.tid): week starting on Monday pirmad, planned quantity plan and
-- quantity done fakt.
CREATE TABLE IF NOT EXISTS turuz_savaite (
  id INT AUTO_INCREMENT PRIMARY KEY,
  tid INT NOT NULL,
  pirmad DATE NOT NULL,
  plan DECIMAL(15,4) NOT NULL DEFAULT 0,
  fakt DECIMAL(15,4) NOT NULL DEFAULT 0,
  KEY (tid),
  KEY (pirmad)
) DEFAULT CHARSET=utf8mb4;
