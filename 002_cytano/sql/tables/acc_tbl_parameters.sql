CREATE TABLE IF NOT EXISTS acc_tbl_parameters (
  code VARCHAR(100) NOT NULL,
  darid VARCHAR(20) NOT NULL DEFAULT '',
  computer VARCHAR(100) NOT NULL DEFAULT '',
  par_value TEXT,
  PRIMARY KEY (code, darid, computer)
) DEFAULT CHARSET=utf8mb4;
