-- General ledger (didžioji knyga): one double entry per row, debit account dk_debetas and credit
-- account dk_kreditas (bu_saskaitos), amount dk_suma in the base currency and dk_suma_val in the
-- document currency valid (val) at rate dk_kursas. dk_metmen is the period 'YYYY.MM' of dk_data.
CREATE TABLE IF NOT EXISTS bu_did_kn (
  dk_id INT AUTO_INCREMENT PRIMARY KEY,
  dk_data DATE NOT NULL,
  dk_metmen VARCHAR(7) AS (CONCAT(YEAR(dk_data), '.', LPAD(MONTH(dk_data), 2, '0'))) PERSISTENT,
  dk_doknr VARCHAR(50) NOT NULL DEFAULT '',
  dk_oper VARCHAR(20) NULL,
  adrid INT NULL,
  padzid INT NULL,
  valid INT NULL,
  dk_kursas DECIMAL(15,6) NOT NULL DEFAULT 1,
  dk_debetas VARCHAR(20) NOT NULL,
  dk_kreditas VARCHAR(20) NOT NULL,
  dk_suma DECIMAL(15,2) NOT NULL DEFAULT 0,
  dk_suma_val DECIMAL(15,2) NOT NULL DEFAULT 0,
  dk_aprasas VARCHAR(255) NULL,
  KEY (dk_data),
  KEY (dk_debetas),
  KEY (dk_kreditas)
) DEFAULT CHARSET=utf8mb4;
