-- Recorded work: who (dar) did which operation (goods_v.prid) on which product (goods_v.prid),
-- when, how long (trukme, minutes) and how much was made / spoilt. FormEfficiency creates the same
-- table if absent; the assessment program reads it.
CREATE TABLE IF NOT EXISTS work_efficiency (
  `id` BIGINT AUTO_INCREMENT,
  `gaminio_id` INT NOT NULL,
  `operacijos_id` INT NOT NULL,
  `data` DATE NOT NULL,
  `darbuotojo_id` INT NOT NULL,
  `pradzios_laikas` TIME NOT NULL,
  `pabaigos_laikas` TIME NOT NULL,
  `trukme` INT NOT NULL,
  `pagamintas_kiekis` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `sugadintas_kiekis` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `inserted_at` DATETIME NOT NULL DEFAULT current_timestamp(),
  PRIMARY KEY (`id`)
) DEFAULT CHARSET=utf8mb4;
