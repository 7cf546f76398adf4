-- Main menus shown / disabled for a company (catalogue_login.company) and mission (start argument).
CREATE TABLE IF NOT EXISTS catalogue_cytano (
  company_cd VARCHAR(100) NOT NULL,
  mission VARCHAR(100) NOT NULL DEFAULT '',
  visible_menus TEXT NULL,
  disabled_menus TEXT NULL,
  PRIMARY KEY (company_cd, mission)
) DEFAULT CHARSET=utf8mb4;
