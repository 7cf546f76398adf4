-- Customer importance grades.
CREATE TABLE IF NOT EXISTS zod_svarba (
  mz_id INT AUTO_INCREMENT PRIMARY KEY,
  svarba VARCHAR(100) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
