-- Transport modes employees travel to projects with.
CREATE TABLE IF NOT EXISTS proj_transportas (
  id INT AUTO_INCREMENT PRIMARY KEY,
  pavad VARCHAR(100) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
