-- Towns, each in a region (salis_rajonai).
CREATE TABLE IF NOT EXISTS zod_miestai (
  id INT AUTO_INCREMENT PRIMARY KEY,
  miestas VARCHAR(100) NOT NULL DEFAULT '',
  raj_id INT NULL
) DEFAULT CHARSET=utf8mb4;
