-- Warehouse document lines: document scnid, stock card sckid, quantity scdkiek, price sckprice and
-- sum sckcen (both in 1/10000 of the currency unit), discount % scdnuol, VAT % scdpvm, shelf place
-- scdvieta, own product name pr_pvd.
CREATE TABLE IF NOT EXISTS scd (
  scdid INT AUTO_INCREMENT PRIMARY KEY,
  scnid INT NOT NULL,
  sckid INT NULL,
  scdkiek DECIMAL(15,4) NOT NULL DEFAULT 0,
  sckprice BIGINT NOT NULL DEFAULT 0,
  sckcen BIGINT NOT NULL DEFAULT 0,
  scdnuol DECIMAL(7,2) NOT NULL DEFAULT 0,
  scdpvm DECIMAL(7,2) NOT NULL DEFAULT 21,
  scdvieta VARCHAR(50) NOT NULL DEFAULT '',
  pr_pvd VARCHAR(255) NULL,
  KEY (scnid)
) DEFAULT CHARSET=utf8mb4;
