-- Warehouse documents (headers): invoices, receipts, dispatches. paid: warehouse (sandeliai),
-- adrid: the partner (refadr), scnnr / scndat: document number and date, valid: currency (val).
-- scntip: the kind of document, which sets the sign of its stock movement: 'P' receipt from a supplier
-- (pajamavimas, +), 'GP' return from a buyer (+), 'S' sale (-), 'GT' return to a supplier (-), 'N'
-- write-off (nurašymas, -). scnopdat: operation (posting) date (NULL = scndat); darid: who made it.
-- Intrastat: sandoris (nature of transaction), transp_rusis (mode of transport), prist_salygos
-- (delivery terms).
CREATE TABLE IF NOT EXISTS scn (
  scnid INT AUTO_INCREMENT PRIMARY KEY,
  paid INT NULL,
  adrid INT NULL,
  scnnr VARCHAR(50) NULL,
  scndat DATE NULL,
  valid INT NULL,
  pastaba TEXT NULL,
  del_date DATETIME NULL,
  scntip VARCHAR(5) NOT NULL DEFAULT '',
  scnopdat DATE NULL,
  darid INT NULL,
  sandoris VARCHAR(5) NULL,
  transp_rusis VARCHAR(5) NULL,
  prist_salygos VARCHAR(10) NULL
) DEFAULT CHARSET=utf8mb4;
