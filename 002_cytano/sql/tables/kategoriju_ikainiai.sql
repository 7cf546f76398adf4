-- Hourly rates of pay categories (uz_proj.kategorija, dar.kategorija). frmDUNustatymai reads the
-- columns by position: keep their order.
CREATE TABLE IF NOT EXISTS kategoriju_ikainiai (
  Kategorija VARCHAR(20) NOT NULL PRIMARY KEY,
  Bazinis DECIMAL(10,2) NOT NULL DEFAULT 0,
  Normatyvinis DECIMAL(10,2) NOT NULL DEFAULT 0,
  Ekstra DECIMAL(10,2) NOT NULL DEFAULT 0,
  Virsvalandziai DECIMAL(10,2) NOT NULL DEFAULT 0,
  VirsvalandziaiPoKetvircio DECIMAL(10,2) NOT NULL DEFAULT 0,
  Kompensacija DECIMAL(10,2) NOT NULL DEFAULT 0,
  NeisdirbtasLaikas DECIMAL(10,2) NOT NULL DEFAULT 0
) DEFAULT CHARSET=utf8mb4;
