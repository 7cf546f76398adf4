-- Hourly pay of an employee for a month (metai, menuo), optionally for one project.
CREATE TABLE IF NOT EXISTS proj_atlyg (
  id INT AUTO_INCREMENT PRIMARY KEY,
  darid INT NOT NULL,
  proj_id INT NULL,
  metai INT NOT NULL,
  menuo INT NOT NULL,
  valandinis DECIMAL(10,2) NOT NULL DEFAULT 0,
  KEY (darid, metai, menuo)
) DEFAULT CHARSET=utf8mb4;
