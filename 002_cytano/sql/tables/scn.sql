-- Warehouse documents (headers): invoices, receipts, dispatches. paid: warehouse (sandeliai),
-- adrid: the partner (refadr), scnnr / scndat: document number and date, valid: currency (val).
CREATE TABLE IF NOT EXISTS scn (
  scnid INT AUTO_INCREMENT PRIMARY KEY,
  paid INT NULL,
  adrid INT NULL,
  scnnr VARCHAR(50) NULL,
  scndat DATE NULL,
  valid INT NULL,
  pastaba TEXT NULL,
  del_date DATETIME NULL
) DEFAULT CHARSET=utf8mb4;
