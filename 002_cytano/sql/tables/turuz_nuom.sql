-- Reservations of tools and machines (goods_v.prid) for an order (uz.uzid), from nuo_dat to
-- iki_dat, carried out by darid; nuoma = 1 when the machine is rented.
CREATE TABLE IF NOT EXISTS turuz_nuom (
  tnid INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NULL,
  prid INT NULL,
  darid INT NULL,
  nuo_dat DATE NULL,
  iki_dat DATE NULL,
  nuoma TINYINT NOT NULL DEFAULT 0,
  del_date DATETIME NULL,
  KEY (nuo_dat, iki_dat)
) DEFAULT CHARSET=utf8mb4;
