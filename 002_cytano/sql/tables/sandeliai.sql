-- Warehouses and divisions. stipas: kind (3 = workshop), sakt = 1 active, im_id: the company
-- (imones) the division belongs to, NULL = the main company.
-- apskritis: the county code of the warehouse (Intrastat region).
CREATE TABLE IF NOT EXISTS sandeliai (
  paid INT AUTO_INCREMENT PRIMARY KEY,
  pavad VARCHAR(200) NOT NULL DEFAULT '',
  stipas INT NOT NULL DEFAULT 1,
  sakt TINYINT NOT NULL DEFAULT 1,
  im_id INT NULL,
  del_date DATETIME NULL,
  apskritis VARCHAR(10) NULL
) DEFAULT CHARSET=utf8mb4;
