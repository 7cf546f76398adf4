-- Efficiency per worker, month ('YYYY-MM'), product and operation, written by the assessment
-- program from work_efficiency (FormEfficiency creates the same table if absent).
CREATE TABLE IF NOT EXISTS work_efficiency_agg (
  `id` BIGINT AUTO_INCREMENT,
  `darbuotojo_id` INT NOT NULL,
  `data` VARCHAR(7) NOT NULL,
  `gaminio_id` INT NOT NULL,
  `operacijos_id` INT NOT NULL,
  `pag_kiekis_sum` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `sug_kiekis_sum` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `total_time` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `Total` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `Quality` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `Error` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `Productivity` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `Effectiveness` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `Effectiveness_Score` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `inserted_at` DATETIME NOT NULL DEFAULT current_timestamp(),
  PRIMARY KEY (`id`)
) DEFAULT CHARSET=utf8mb4;
