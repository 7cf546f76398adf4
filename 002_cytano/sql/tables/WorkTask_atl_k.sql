-- Quantities done per month on the work-task sheet (FormWorkTask): project, row number of the
-- sheet, month (first day) and quantity.
CREATE TABLE IF NOT EXISTS WorkTask_atl_k (
  id INT AUTO_INCREMENT PRIMARY KEY,
  eil_nr INT NOT NULL,
  proj_id INT NOT NULL,
  dat DATE NOT NULL,
  kiekis DECIMAL(15,4) NOT NULL DEFAULT 0,
  KEY (proj_id, dat)
) DEFAULT CHARSET=utf8mb4;
