-- Markets (tender projects).
CREATE TABLE IF NOT EXISTS zod_rinka (
  zr_id INT AUTO_INCREMENT PRIMARY KEY,
  zr_pav VARCHAR(200) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
