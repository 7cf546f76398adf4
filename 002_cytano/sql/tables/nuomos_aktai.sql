-- Rent acts: akt_tipas 'I' = delivery (išdavimas) to the customer, 'G' = return (grąžinimas);
-- customer adrid (refadr), order uzid (uz), object (site) the goods went to.
CREATE TABLE IF NOT EXISTS nuomos_aktai (
  akt_id INT AUTO_INCREMENT PRIMARY KEY,
  akt_nr VARCHAR(50) NOT NULL DEFAULT '',
  akt_tipas CHAR(1) NOT NULL DEFAULT 'I',
  akt_data DATE NOT NULL,
  adrid INT NOT NULL,
  uzid INT NULL,
  objektas VARCHAR(255) NOT NULL DEFAULT '',
  del_date DATETIME NULL,
  KEY (adrid, akt_data)
) DEFAULT CHARSET=utf8mb4;
