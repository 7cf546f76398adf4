-- Groups of tools and machines (goods_v.grupe).
CREATE TABLE IF NOT EXISTS mech_grupes (
  id INT AUTO_INCREMENT PRIMARY KEY,
  pavad VARCHAR(255) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
