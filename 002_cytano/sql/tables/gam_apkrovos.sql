-- Load of a subgroup (gam_pogrupiai.pr_id) in a week (YYYYWW) in notional units, computed from the
-- orders by prc_plan_weeks_capacities_from_orders.
CREATE TABLE IF NOT EXISTS gam_apkrovos (
  week_id INT NOT NULL,
  pr_id INT NOT NULL,
  apkrova INT NOT NULL DEFAULT 0,
  PRIMARY KEY (week_id, pr_id)
) DEFAULT CHARSET=utf8mb4;
