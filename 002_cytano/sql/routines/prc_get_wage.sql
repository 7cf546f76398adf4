-- Work and earnings of the workers of a project per work and day (FormWages) from p_nuo to p_iki
-- (date or date-time text), project p_projektas (uz_proj.proj_id; NULL / '' / -1 = all). One row
-- per work (turuz.tid) and day of turuz_diena that has workers, rows of a work together:
-- → tid, projektas, samata, darbas, uzid, etap_id, darbo_kaina (unit price), darbo_kiekis (the
-- work's quantity), atl_kiekis (done up to p_iki), diena, and "darid//uzdarbis/laikas": the day's
-- workers "12,7//1250,900/800,600" — ids, then earnings and hours in hundredths, each list comma
-- separated in the same order (hours = day + night time of turuz_diena_darb; earnings = hours ×
-- the worker's hourly rate from prc_get_wage_darid's rule).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_wage //
CREATE PROCEDURE prc_get_wage(IN p_nuo VARCHAR(40), IN p_iki VARCHAR(40), IN p_projektas VARCHAR(20))
BEGIN
  DECLARE v_nuo DATE DEFAULT IFNULL(fnc_parse_date(p_nuo), '1000-01-01');
  DECLARE v_iki DATE DEFAULT IFNULL(fnc_parse_date(p_iki), '9999-12-31');

  SELECT x.tid, x.projektas, x.samata, x.darbas, x.uzid, x.etap_id, x.darbo_kaina, x.darbo_kiekis, x.atl_kiekis, x.diena,
         CONCAT(IFNULL(GROUP_CONCAT(x.darid ORDER BY x.darid SEPARATOR ','), ''), '//',
                IFNULL(GROUP_CONCAT(ROUND(x.val * x.ikainis * 100) ORDER BY x.darid SEPARATOR ','), ''), '/',
                IFNULL(GROUP_CONCAT(ROUND(x.val * 100) ORDER BY x.darid SEPARATOR ','), '')) AS `darid//uzdarbis/laikas`
  FROM (
    SELECT t.tid, p.proj_pavad AS projektas, e.etap_pavad AS samata, IFNULL(z.pr_pavad, '') AS darbas,
           t.uzid, e.etap_id, t.tkaina AS darbo_kaina, t.tkiek AS darbo_kiekis,
           IFNULL((SELECT SUM(d2.kiekis) FROM turuz_diena d2 WHERE d2.tid = t.tid AND d2.diena <= v_iki), 0) AS atl_kiekis,
           td.diena, w.darid,
           SUM(IFNULL(TIME_TO_SEC(w.d_val), 0) + IFNULL(TIME_TO_SEC(w.n_val), 0)) / 3600 AS val,
           IFNULL((SELECT IF(g.ga_no > 0, g.ga_no,
                             (SELECT c.ga_no FROM atl_norm_gal c WHERE c.nid = g.nid AND c.darid IS NULL AND c.data_nuo <= td.diena + INTERVAL 1 DAY
                              ORDER BY c.data_nuo DESC, c.id DESC LIMIT 1))
                   FROM atl_norm_gal g JOIN atl_norm n ON n.id = g.nid AND n.tip = 'K'
                   WHERE g.darid = w.darid AND g.data_nuo <= td.diena + INTERVAL 1 DAY
                   ORDER BY g.data_nuo DESC, g.id DESC LIMIT 1), 0) AS ikainis
    FROM turuz_diena td
    JOIN turuz t ON t.tid = td.tid
    JOIN uz_proj_etap e ON e.uzid = t.uzid
    JOIN uz_proj p ON p.proj_id = e.proj_id
    LEFT JOIN goods_v gw ON gw.prid = t.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = gw.pr_id
    JOIN turuz_diena_darb w ON w.td_id = td.id
    WHERE td.diena BETWEEN v_nuo AND v_iki
      AND (IFNULL(TRIM(p_projektas), '') IN ('', '-1') OR p.proj_id = TRIM(p_projektas))
    GROUP BY t.tid, p.proj_pavad, e.etap_pavad, z.pr_pavad, t.uzid, e.etap_id, t.tkaina, t.tkiek, td.diena, w.darid
  ) x
  GROUP BY x.tid, x.projektas, x.samata, x.darbas, x.uzid, x.etap_id, x.darbo_kaina, x.darbo_kiekis, x.atl_kiekis, x.diena
  ORDER BY x.projektas, x.tid, x.diena;
END //
DELIMITER ;
