-- Companies: name, code, address, VAT code. pagr = 1 marks the main (own) company.
CREATE TABLE IF NOT EXISTS imones (
  im_id INT AUTO_INCREMENT PRIMARY KEY,
  pnam_c VARCHAR(255) NOT NULL DEFAULT '',
  pimkod_c VARCHAR(50) NOT NULL DEFAULT '',
  padr_c VARCHAR(255) NOT NULL DEFAULT '',
  pvmkod_c VARCHAR(50) NOT NULL DEFAULT '',
  pagr TINYINT NOT NULL DEFAULT 0
) DEFAULT CHARSET=utf8mb4;
