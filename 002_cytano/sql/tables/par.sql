-- Positions (pareigos) of employees: dar.par.
CREATE TABLE IF NOT EXISTS par (
  par VARCHAR(20) NOT NULL PRIMARY KEY,
  par_pav VARCHAR(150) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
