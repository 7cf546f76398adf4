-- Employees. paid: the employee's division (sandeliai.paid); sandeliai: ';'-separated list of
-- warehouses (sandeliai.paid) the employee works with, 'not' for none.
-- adminas = 1: administrator (fnc_ar_adminas, prc_get_admins).
CREATE TABLE IF NOT EXISTS dar (
  darid INT AUTO_INCREMENT PRIMARY KEY,
  useris VARCHAR(50) NULL,
  pswd VARCHAR(100) NULL,
  d_var VARCHAR(100) NULL,
  d_pav VARCHAR(100) NULL,
  paid INT NULL,
  tscColor VARCHAR(20) NULL,
  sandeliai VARCHAR(255) NULL,
  del_date DATETIME NULL,
  par VARCHAR(20) NULL,
  kategorija VARCHAR(20) NULL,
  d_tel VARCHAR(50) NULL,
  d_gim_data DATE NULL,
  adminas TINYINT NOT NULL DEFAULT 0
) DEFAULT CHARSET=utf8mb4;
