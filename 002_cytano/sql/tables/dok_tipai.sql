-- Kinds of activity documents (dok_list.dtip).
CREATE TABLE IF NOT EXISTS dok_tipai (
  dtip INT AUTO_INCREMENT PRIMARY KEY,
  pavad VARCHAR(100) NOT NULL DEFAULT ''
) DEFAULT CHARSET=utf8mb4;
INSERT IGNORE INTO dok_tipai (dtip, pavad) VALUES
  (1, 'Sutartis'), (2, 'Sąskaita faktūra'), (3, 'Atliktų darbų aktas'), (4, 'Brėžinys'),
  (5, 'Raštas'), (6, 'Kita');
