-- Extra rates: compensation for mobile work and for travel. frmDUNustatymai edits columns 1 and 2
-- by position: keep their order.
CREATE TABLE IF NOT EXISTS papildomi_ikainiai (
  ID INT AUTO_INCREMENT PRIMARY KEY,
  KompensacUzKilnDarba DECIMAL(10,2) NOT NULL DEFAULT 0,
  KompensacijaUzKeliones DECIMAL(10,2) NOT NULL DEFAULT 0,
  pavadinimas VARCHAR(150) NULL
) DEFAULT CHARSET=utf8mb4;
