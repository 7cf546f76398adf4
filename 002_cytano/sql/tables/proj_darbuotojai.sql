-- Employees planned for a project (order uz.uzid): work period, departure (date, town
-- zod_miestai.id, transport proj_transportas.id, trip number), business-trip period,
-- accommodation and the ticket / route / time of the trip.
CREATE TABLE IF NOT EXISTS proj_darbuotojai (
  id INT AUTO_INCREMENT PRIMARY KEY,
  uzid INT NOT NULL,
  darid INT NOT NULL,
  darbo_pradzia DATE NULL,
  darbo_pabaiga DATE NULL,
  isvykimo_data DATETIME NULL,
  miestas_id INT NULL,
  transp_id INT NULL,
  reiso_nr VARCHAR(50) NULL,
  kom_pradzia DATE NULL,
  kom_pabaiga DATE NULL,
  apgyv_vieta VARCHAR(255) NULL,
  apgyv_adresas VARCHAR(255) NULL,
  apgyv_tel VARCHAR(50) NULL,
  bilieto_nr VARCHAR(50) NULL,
  marsrutas VARCHAR(255) NULL,
  reiso_laikas DATETIME NULL,
  del_date DATETIME NULL,
  KEY (uzid),
  KEY (darid)
) DEFAULT CHARSET=utf8mb4;
