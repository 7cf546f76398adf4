-- Services (tender projects).
CREATE TABLE IF NOT EXISTS zod_paslauga (
  zp_id INT AUTO_INCREMENT PRIMARY KEY,
  zp_pav VARCHAR(200) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
