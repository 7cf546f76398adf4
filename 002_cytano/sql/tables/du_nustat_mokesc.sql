-- Payroll taxes withheld from pay: kodas ('GPM' income tax, 'VSD' social, 'PSD' health…),
-- percentage of the gross pay, valid from galioja_nuo.
CREATE TABLE IF NOT EXISTS du_nustat_mokesc (
  id INT AUTO_INCREMENT PRIMARY KEY,
  kodas VARCHAR(20) NOT NULL,
  pavadinimas VARCHAR(150) NOT NULL DEFAULT '',
  procentas DECIMAL(7,3) NOT NULL DEFAULT 0,
  galioja_nuo DATE NOT NULL DEFAULT '2000-01-01'
) DEFAULT CHARSET=utf8mb4;
