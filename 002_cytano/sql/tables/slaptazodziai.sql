-- Numbered passwords that guard actions (frmCheckPassword asks for password nr, e.g. 8 before
-- production capacities are saved).
CREATE TABLE IF NOT EXISTS slaptazodziai (
  nr INT NOT NULL PRIMARY KEY,
  pswd VARCHAR(100) NOT NULL DEFAULT '',
  pastaba VARCHAR(255) NULL
) DEFAULT CHARSET=utf8mb4;
