-- Production job groups (capacity planning): a group of work centres (gam_pogrupiai).
CREATE TABLE IF NOT EXISTS gam_grupes (
  pg_id INT AUTO_INCREMENT PRIMARY KEY,
  pavad VARCHAR(150) NOT NULL DEFAULT '',
  eil_nr INT NOT NULL DEFAULT 0
) DEFAULT CHARSET=utf8mb4;
