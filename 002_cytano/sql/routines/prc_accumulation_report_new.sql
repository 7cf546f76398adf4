-- Month report of a project's works (frmBuilding, "Projektų vykdymo valdymas") for the month of
-- p_date (its last day, as the culture's short date): one row per component of every work, ordered
-- by estimate, section and work. Works are the lines (turuz) of the project's estimates
-- (uz_proj_etap.uzid), components their uz_komp rows.
-- → klientas, samatos_nr, samata, etap_f, sk_eil_nr, skyrius, tid, darbas, gformule, darbo_kodas,
-- darbo_vieneto_kaina, darbo_kiekis, v_kiekis (done up to the month's end), darbo_kaina,
-- darbo_savikaina (cost of one unit of the work in 1/10000), proj_ppra, proj_ppab, darbo_vnt,
-- p_kiekis (planned for the month, turuz_menuo), f_kiekis (done in the month, turuz_diena),
-- atl_kiekis (accepted for the month, turuz_menuo), medziaga, medziagos_kodas, medziagos_kiekis,
-- medziagos_kaina, medziagos_vieneto_kaina, medziagos_savikaina (1/10000), medziagos_vnt, tipas
-- (goods_v.tipas: 2 labour, 3 machinery, else material).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_accumulation_report_new //
CREATE PROCEDURE prc_accumulation_report_new(IN p_date VARCHAR(30), IN p_proj_id VARCHAR(20))
BEGIN
  DECLARE v_end DATE DEFAULT LAST_DAY(IFNULL(fnc_parse_date(p_date), CURDATE()));
  DECLARE v_men DATE DEFAULT DATE_SUB(v_end, INTERVAL DAYOFMONTH(v_end) - 1 DAY);

  SELECT IFNULL(r.adrorg, '') AS klientas,
         e.etap_nr AS samatos_nr, e.etap_pavad AS samata, IFNULL(e.etap_f, '') AS etap_f,
         t.sk_eil_nr, IFNULL(t.skyrius, '') AS skyrius,
         t.tid, IFNULL(zw.pr_pavad, '') AS darbas, IFNULL(t.gformule, '') AS gformule,
         IFNULL(NULLIF(gw.g_kodas, ''), CAST(t.prid AS CHAR)) AS darbo_kodas,
         t.tkaina AS darbo_vieneto_kaina, t.tkiek AS darbo_kiekis,
         IFNULL((SELECT SUM(d.kiekis) FROM turuz_diena d WHERE d.tid = t.tid AND d.diena <= v_end), 0) AS v_kiekis,
         ROUND(t.tkaina * t.tkiek, 2) AS darbo_kaina,
         ROUND(IFNULL((SELECT SUM(k2.gkkiek * g2.gsavik) FROM uz_komp k2 JOIN goods_v g2 ON g2.prid = k2.prid_k WHERE k2.tid = t.tid), 0) * 10000) AS darbo_savikaina,
         IFNULL(DATE_FORMAT(p.proj_ppra, '%Y-%m-%d'), '') AS proj_ppra,
         IFNULL(DATE_FORMAT(p.proj_ppab, '%Y-%m-%d'), '') AS proj_ppab,
         IFNULL(gw.gvnt, '') AS darbo_vnt,
         IFNULL(m.p_kiekis, 0) AS p_kiekis,
         IFNULL((SELECT SUM(d.kiekis) FROM turuz_diena d WHERE d.tid = t.tid AND d.diena BETWEEN v_men AND v_end), 0) AS f_kiekis,
         IFNULL(m.atl_kiekis, 0) AS atl_kiekis,
         IFNULL(zk.pr_pavad, '') AS medziaga,
         IFNULL(NULLIF(gk.g_kodas, ''), IFNULL(CAST(k.prid_k AS CHAR), '')) AS medziagos_kodas,
         IFNULL(k.gkkiek * t.tkiek, 0) AS medziagos_kiekis,
         ROUND(IFNULL(k.gkkiek * t.tkiek * k.gcent, 0), 2) AS medziagos_kaina,
         IFNULL(k.gcent, 0) AS medziagos_vieneto_kaina,
         ROUND(IFNULL(gk.gsavik, 0) * 10000) AS medziagos_savikaina,
         IFNULL(gk.gvnt, '') AS medziagos_vnt,
         CAST(IFNULL(gk.tipas, '1') AS SIGNED) AS tipas
  FROM uz_proj p
  JOIN uz u ON u.uzid = p.uzid
  LEFT JOIN refadr r ON r.adrid = u.adrid_g
  JOIN uz_proj_etap e ON e.proj_id = p.proj_id
  JOIN turuz t ON t.uzid = e.uzid AND t.del_date IS NULL
  LEFT JOIN goods_v gw ON gw.prid = t.prid
  LEFT JOIN pr_zodynas zw ON zw.pr_id = gw.pr_id
  LEFT JOIN turuz_menuo m ON m.tid = t.tid AND m.men = v_men
  LEFT JOIN uz_komp k ON k.tid = t.tid
  LEFT JOIN goods_v gk ON gk.prid = k.prid_k
  LEFT JOIN pr_zodynas zk ON zk.pr_id = gk.pr_id
  WHERE p.proj_id = p_proj_id
  ORDER BY e.etap_nr, e.etap_id, t.sk_eil_nr, t.tid, k.id;
END //
DELIMITER ;
