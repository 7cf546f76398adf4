-- Invoices for a month's rent of a customer (written by prc_put_Account_statement).
CREATE TABLE IF NOT EXISTS nuomos_saskaitos (
  id INT AUTO_INCREMENT PRIMARY KEY,
  adrid INT NOT NULL,
  paid INT NULL,
  metai INT NOT NULL,
  menuo INT NOT NULL,
  nuomos_mokestis DECIMAL(15,4) NOT NULL DEFAULT 0,
  suma_be_pvm DECIMAL(15,2) NOT NULL DEFAULT 0,
  pvm_proc DECIMAL(7,2) NOT NULL DEFAULT 0,
  pvm_suma DECIMAL(15,2) NOT NULL DEFAULT 0,
  suma_su_pvm DECIMAL(15,2) NOT NULL DEFAULT 0,
  sask_nr VARCHAR(50) NOT NULL DEFAULT '',
  sask_data DATE NOT NULL,
  priezastis VARCHAR(500) NULL,
  darid INT NULL,
  sukurta DATETIME NOT NULL DEFAULT current_timestamp(),
  del_date DATETIME NULL,
  KEY (adrid, metai, menuo)
) DEFAULT CHARSET=utf8mb4;
