-- Product characteristics (options an ordered product is offered with), named per language.
CREATE TABLE IF NOT EXISTS prek_charakteristikos (
  ch_id INT NOT NULL,
  kalba VARCHAR(5) NOT NULL DEFAULT 'lt',
  pavad VARCHAR(200) NOT NULL DEFAULT '',
  trump_pavad VARCHAR(50) NULL,
  PRIMARY KEY (ch_id, kalba)
) DEFAULT CHARSET=utf8mb4;
