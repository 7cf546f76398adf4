-- Short code lists for filters: attr names the list ('PT' product types = goods_v.tipas), code and
-- description. The product types are the kinds the program tells apart (2 = works).
CREATE TABLE IF NOT EXISTS guides (
  id INT AUTO_INCREMENT PRIMARY KEY,
  attr VARCHAR(10) NOT NULL,
  code INT NOT NULL,
  description VARCHAR(200) NOT NULL DEFAULT '',
  UNIQUE KEY (attr, code)
) DEFAULT CHARSET=utf8mb4;
INSERT IGNORE INTO guides (attr, code, description) VALUES
  ('PT', 1, 'Prekės'), ('PT', 2, 'Darbai ir paslaugos'), ('PT', 3, 'Medžiagos'), ('PT', 4, 'Mechanizmai');
