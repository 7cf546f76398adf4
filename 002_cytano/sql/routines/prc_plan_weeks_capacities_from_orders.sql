-- Recalculates the weekly loads of all subgroups (gam_apkrovos) from the orders: for every order
-- line not yet posted in full (turuz.tkiek − paj_kiek), of an order that is active and not
-- deleted, the notional units of its product (gam_normos) go to the week of the order's
-- production term (uz.gam_terminas, else its term uz.terminas).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_plan_weeks_capacities_from_orders //
CREATE PROCEDURE prc_plan_weeks_capacities_from_orders()
BEGIN
  DELETE FROM gam_apkrovos;
  INSERT INTO gam_apkrovos (week_id, pr_id, apkrova)
  SELECT YEARWEEK(IFNULL(u.gam_terminas, u.terminas), 3), n.pr_id,
         ROUND(SUM(GREATEST(t.tkiek - t.paj_kiek, 0) * n.vienetai))
  FROM turuz t
  JOIN uz u ON u.uzid = t.uzid
  JOIN gam_normos n ON n.prid = t.prid
  WHERE t.del_date IS NULL AND u.del_date IS NULL AND u.akt = 1
    AND IFNULL(u.gam_terminas, u.terminas) IS NOT NULL
  GROUP BY YEARWEEK(IFNULL(u.gam_terminas, u.terminas), 3), n.pr_id;
END //
DELIMITER ;
