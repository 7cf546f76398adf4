-- Rent terms of a product lent to customers: prime cost, monthly rent as % of the prime cost,
-- weight of one unit and the rent unit shown in reports.
CREATE TABLE IF NOT EXISTS nuomos_kainos (
  prid INT NOT NULL PRIMARY KEY,
  savikaina DECIMAL(15,4) NOT NULL DEFAULT 0,
  savik_proc DECIMAL(9,4) NOT NULL DEFAULT 0,
  svoris DECIMAL(15,4) NOT NULL DEFAULT 0,
  nuomos_vnt VARCHAR(20) NOT NULL DEFAULT 'vnt.'
) DEFAULT CHARSET=utf8mb4;
