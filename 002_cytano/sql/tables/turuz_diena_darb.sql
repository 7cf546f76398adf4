-- Workers of a work day (turuz_diena.id): day time d_val and night time n_val.
CREATE TABLE IF NOT EXISTS turuz_diena_darb (
  id INT AUTO_INCREMENT PRIMARY KEY,
  td_id INT NOT NULL,
  darid INT NOT NULL,
  d_val TIME NULL,
  n_val TIME NULL,
  KEY (td_id),
  KEY (darid)
) DEFAULT CHARSET=utf8mb4;
