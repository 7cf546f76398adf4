-- Orders. uzpoz: kind of order ('U'/'W' customer orders, 'T' orders to suppliers, 'Z' tenders,
-- 'R' works). adrid_g: the customer or supplier (refadr.adrid); darid: responsible person (dar);
-- paid: the workshop / warehouse (sandeliai) that carries it out; terminas: the primary (promised)
-- term, gam_terminas: the production term; patv: tender submission term; uz_eil: tender state
-- (1 Naujas … 6 Sustabdytas).
-- Activity documents are orders with uzpoz 'D': uz_nr number, uz_objektas name, eil_nr order
-- number within the year, atkrovleid_dat time of the last file upload. No column named adrid:
-- FrmManufactureStatistic joins refadr ON adrid=u.adrid_g unqualified.
CREATE TABLE IF NOT EXISTS uz (
  uzid INT AUTO_INCREMENT PRIMARY KEY,
  uznum VARCHAR(50) NULL,
  uznum1 INT NOT NULL DEFAULT 0,
  uzdat DATETIME NULL,
  uzpoz CHAR(1) NOT NULL DEFAULT 'U',
  akt TINYINT NOT NULL DEFAULT 1,
  adrid_g INT NULL,
  darid INT NULL,
  paid INT NULL,
  terminas DATE NULL,
  gam_terminas DATE NULL,
  patv DATE NULL,
  uz_eil INT NOT NULL DEFAULT 0,
  pastaba TEXT NULL,
  pastaba2 TEXT NULL,
  dat_edit DATETIME NULL,
  del_date DATETIME NULL,
  uz_nr_kl VARCHAR(50) NULL,
  uz_nr VARCHAR(50) NULL,
  uz_objektas VARCHAR(255) NULL,
  eil_nr INT NULL,
  atkrovleid_dat DATETIME NULL
) DEFAULT CHARSET=utf8mb4;
