-- Estimates (stages) of a project (uz_proj.proj_id). Each estimate is an order of its own (uzid)
-- whose lines (turuz) are its works. etap_nr: estimate number; etap_f: the surcharge formula
-- ("darbo;mechanizmu;medziagu" multipliers, e.g. "1.2;1.1;1.05").
CREATE TABLE IF NOT EXISTS uz_proj_etap (
  etap_id INT AUTO_INCREMENT PRIMARY KEY,
  proj_id INT NOT NULL,
  uzid INT NOT NULL,
  etap_nr INT NOT NULL DEFAULT 0,
  etap_pavad VARCHAR(255) NOT NULL DEFAULT '',
  etap_f VARCHAR(100) NULL,
  KEY (proj_id),
  KEY (uzid)
) DEFAULT CHARSET=utf8mb4;
