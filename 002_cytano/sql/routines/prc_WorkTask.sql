-- Work task of a project for the month of p_date (FormWorkTask; p_date its last day as the
-- culture's short date): the labour, machines and materials needed for the quantities planned for
-- the month (turuz_menuo.p_kiekis × the component's quantity per unit uz_komp.gkkiek), one row per
-- component, ordered by estimate. → proj_ppra, proj_ppab (text), samatos_nr, samata,
-- medziagos_vnt, medziagos_kiekis, medziaga, darbas, tid, medziagos_prid.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_WorkTask //
CREATE PROCEDURE prc_WorkTask(IN p_date VARCHAR(30), IN p_proj_id VARCHAR(20))
BEGIN
  DECLARE v_end DATE DEFAULT LAST_DAY(IFNULL(fnc_parse_date(p_date), CURDATE()));
  DECLARE v_men DATE DEFAULT DATE_SUB(v_end, INTERVAL DAYOFMONTH(v_end) - 1 DAY);

  SELECT IFNULL(DATE_FORMAT(p.proj_ppra, '%Y-%m-%d'), '') AS proj_ppra,
         IFNULL(DATE_FORMAT(p.proj_ppab, '%Y-%m-%d'), '') AS proj_ppab,
         e.etap_nr AS samatos_nr, e.etap_pavad AS samata,
         IFNULL(gk.gvnt, '') AS medziagos_vnt,
         ROUND(m.p_kiekis * k.gkkiek, 4) AS medziagos_kiekis,
         IFNULL(zk.pr_pavad, '') AS medziaga,
         IFNULL(zw.pr_pavad, '') AS darbas,
         t.tid, k.prid_k AS medziagos_prid
  FROM uz_proj p
  JOIN uz_proj_etap e ON e.proj_id = p.proj_id
  JOIN turuz t ON t.uzid = e.uzid AND t.del_date IS NULL
  JOIN turuz_menuo m ON m.tid = t.tid AND m.men = v_men AND m.p_kiekis > 0
  JOIN uz_komp k ON k.tid = t.tid
  LEFT JOIN goods_v gk ON gk.prid = k.prid_k
  LEFT JOIN pr_zodynas zk ON zk.pr_id = gk.pr_id
  LEFT JOIN goods_v gw ON gw.prid = t.prid
  LEFT JOIN pr_zodynas zw ON zw.pr_id = gw.pr_id
  WHERE p.proj_id = p_proj_id
  ORDER BY e.etap_nr, e.etap_id, t.sk_eil_nr, t.tid, k.id;
END //
DELIMITER ;
