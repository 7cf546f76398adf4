-- Stock cards: product (goods_v.prid) in a warehouse (sandeliai.paid).
-- adrid: the supplier the batch came from (refadr), the consignor when konsign = 1 (consigned
-- goods, owned by the consignor until sold); sckkaina: unit cost in 1/10000 of the currency unit;
-- uzid: the order (uz) the batch is kept for.
CREATE TABLE IF NOT EXISTS sck (
  sckid INT AUTO_INCREMENT PRIMARY KEY,
  prid INT NOT NULL,
  paid INT NULL,
  adrid INT NULL,
  konsign TINYINT NOT NULL DEFAULT 0,
  sckkaina BIGINT NOT NULL DEFAULT 0,
  uzid INT NULL,
  KEY (prid)
) DEFAULT CHARSET=utf8mb4;
