-- Files of activity documents: the document (uz.uzid with uzpoz 'D'), its kind dtip (dok_tipai),
-- the file's original name pavad, its name on the FTP server failas, upload time pdata.
CREATE TABLE IF NOT EXISTS dok_list (
  did INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NOT NULL,
  dtip INT NULL,
  pavad VARCHAR(255) NULL,
  failas VARCHAR(255) NULL,
  pdata DATETIME NULL,
  KEY (uzid)
) DEFAULT CHARSET=utf8mb4;
