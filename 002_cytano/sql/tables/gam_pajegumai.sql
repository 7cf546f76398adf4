-- Capacity of a subgroup (gam_pogrupiai.pr_id) in a week, in notional units. week_id is the ISO
-- year and week as YYYYWW (YEARWEEK(date, 3)), e.g. 202405.
CREATE TABLE IF NOT EXISTS gam_pajegumai (
  week_id INT NOT NULL,
  pr_id INT NOT NULL,
  pajegumas INT NOT NULL DEFAULT 0,
  PRIMARY KEY (week_id, pr_id)
) DEFAULT CHARSET=utf8mb4;
