-- Monthly order forecasts written by the forecasting program (FormPrognosis creates the same
-- table if absent).
CREATE TABLE IF NOT EXISTS time_series_results (
  `id` BIGINT AUTO_INCREMENT,
  `Year_Month` DATE NOT NULL,
  `tkiek_sum_ne_matuojami_komplektuojami` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `tkiek_sum_matuojami_komplektuojami` DECIMAL(13,2) NOT NULL DEFAULT 0,
  `uzsakymu_sk_per_men` INT NOT NULL DEFAULT 0,
  `inserted_at` DATETIME NOT NULL DEFAULT current_timestamp(),
  PRIMARY KEY (`id`)
) DEFAULT CHARSET=utf8mb4;
