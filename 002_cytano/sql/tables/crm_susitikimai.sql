-- CRM meeting plan: who (dar) meets which customer (uzsakovai) when, for what task, in which town.
CREATE TABLE IF NOT EXISTS crm_susitikimai (
  sus_id INT AUTO_INCREMENT PRIMARY KEY,
  sus_data DATETIME NOT NULL,
  darid INT NULL,
  adrid INT NULL,
  veiksmas_id INT NULL,
  miestas_id INT NULL,
  pastaba TEXT NULL,
  del_date DATETIME NULL,
  KEY (sus_data)
) DEFAULT CHARSET=utf8mb4;
