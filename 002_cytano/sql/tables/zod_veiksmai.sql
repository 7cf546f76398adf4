-- CRM tasks (kinds of work done at a meeting).
CREATE TABLE IF NOT EXISTS zod_veiksmai (
  veiksmas_id INT AUTO_INCREMENT PRIMARY KEY,
  veiksmas VARCHAR(200) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
