-- Worker categories (tip 'K') and other wage norms: name p_pav.
CREATE TABLE IF NOT EXISTS atl_norm (
  id INT AUTO_INCREMENT PRIMARY KEY,
  p_pav VARCHAR(100) NOT NULL DEFAULT '',
  tip CHAR(1) NOT NULL DEFAULT 'K'
) DEFAULT CHARSET=utf8mb4;
