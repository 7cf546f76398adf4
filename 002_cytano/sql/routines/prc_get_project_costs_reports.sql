-- Projects' costs (FormAccumulationReport, "Projektų ataskaita"): one row per project and month
-- from p_data_begin to p_data_end (culture short dates). Costs of a work are its quantity times the
-- unit prices of its components (uz_komp.gkkiek × gcent) by kind: wage (goods_v.tipas 2),
-- mechanisms (3), materials (others). Planned: the works' full quantities (project) or the month's
-- plan turuz_menuo.p_kiekis (month); done: turuz_diena.kiekis up to p_data_end / in the month; act:
-- accepted turuz_menuo.atl_kiekis up to p_data_end / in the month. p_du, p_med, p_mech = 1 leave
-- wage, materials, mechanisms out (0); p_proj_id, p_adrid -1 = all; p_poz 1 = only projects not
-- finished before p_data_begin (proj_ppab), 0 = all.
-- → proj_id (first), customer, project_name, proj_wage, proj_material, proj_mechanisms,
-- proj_done_wage, proj_done_material, proj_done_mechanisms, proj_act_wage, proj_act_material,
-- proj_act_mechanisms, month_wage, month_material, month_mechanisms, month_done_wage,
-- month_done_material, month_done_mechanisms, month_act_wage, month_act_material,
-- month_act_mechanisms, month, YEAR.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_project_costs_reports //
CREATE PROCEDURE prc_get_project_costs_reports(IN p_du VARCHAR(5), IN p_med VARCHAR(5), IN p_mech VARCHAR(5),
  IN p_proj_id VARCHAR(20), IN p_adrid VARCHAR(20), IN p_data_begin VARCHAR(30), IN p_data_end VARCHAR(30), IN p_poz VARCHAR(5))
BEGIN
  DECLARE v_begin DATE DEFAULT IFNULL(fnc_parse_date(p_data_begin), CURDATE());
  DECLARE v_end DATE DEFAULT IFNULL(fnc_parse_date(p_data_end), CURDATE());
  DECLARE v_kw INT DEFAULT IF(IFNULL(p_du, '0') = '1', 0, 1);
  DECLARE v_km INT DEFAULT IF(IFNULL(p_med, '0') = '1', 0, 1);
  DECLARE v_kh INT DEFAULT IF(IFNULL(p_mech, '0') = '1', 0, 1);
  DECLARE v_first DATE;

  SET v_first = DATE_SUB(v_begin, INTERVAL DAYOFMONTH(v_begin) - 1 DAY);

  DROP TEMPORARY TABLE IF EXISTS tmp_cost_works;
  CREATE TEMPORARY TABLE tmp_cost_works (tid INT PRIMARY KEY, proj_id INT, tkiek DECIMAL(15,4),
    u_wage DECIMAL(18,4), u_mat DECIMAL(18,4), u_mech DECIMAL(18,4), KEY (proj_id));
  INSERT INTO tmp_cost_works (tid, proj_id, tkiek, u_wage, u_mat, u_mech)
  SELECT t.tid, p.proj_id, t.tkiek,
         v_kw * IFNULL(SUM(CASE WHEN g.tipas = '2' THEN k.gkkiek * k.gcent END), 0),
         v_km * IFNULL(SUM(CASE WHEN IFNULL(g.tipas, '') NOT IN ('2', '3') THEN k.gkkiek * k.gcent END), 0),
         v_kh * IFNULL(SUM(CASE WHEN g.tipas = '3' THEN k.gkkiek * k.gcent END), 0)
  FROM uz_proj p
  JOIN uz u ON u.uzid = p.uzid AND u.del_date IS NULL
  JOIN uz_proj_etap e ON e.proj_id = p.proj_id
  JOIN turuz t ON t.uzid = e.uzid AND t.del_date IS NULL
  LEFT JOIN uz_komp k ON k.tid = t.tid
  LEFT JOIN goods_v g ON g.prid = k.prid_k
  WHERE (IFNULL(TRIM(p_proj_id), '') IN ('', '-1') OR p.proj_id = TRIM(p_proj_id))
    AND (IFNULL(TRIM(p_adrid), '') IN ('', '-1') OR u.adrid_g = TRIM(p_adrid))
    AND (IFNULL(p_poz, '0') <> '1' OR p.proj_ppab IS NULL OR p.proj_ppab >= v_begin)
  GROUP BY t.tid, p.proj_id, t.tkiek;

  DROP TEMPORARY TABLE IF EXISTS tmp_cost_proj;
  CREATE TEMPORARY TABLE tmp_cost_proj (proj_id INT PRIMARY KEY,
    proj_wage DECIMAL(18,2), proj_material DECIMAL(18,2), proj_mechanisms DECIMAL(18,2),
    proj_done_wage DECIMAL(18,2), proj_done_material DECIMAL(18,2), proj_done_mechanisms DECIMAL(18,2),
    proj_act_wage DECIMAL(18,2), proj_act_material DECIMAL(18,2), proj_act_mechanisms DECIMAL(18,2));
  INSERT INTO tmp_cost_proj
  SELECT x.proj_id,
         SUM(x.tkiek * x.u_wage), SUM(x.tkiek * x.u_mat), SUM(x.tkiek * x.u_mech),
         SUM(x.done * x.u_wage), SUM(x.done * x.u_mat), SUM(x.done * x.u_mech),
         SUM(x.act * x.u_wage), SUM(x.act * x.u_mat), SUM(x.act * x.u_mech)
  FROM (SELECT w.*,
               IFNULL((SELECT SUM(d.kiekis) FROM turuz_diena d WHERE d.tid = w.tid AND d.diena <= v_end), 0) AS done,
               IFNULL((SELECT SUM(m.atl_kiekis) FROM turuz_menuo m WHERE m.tid = w.tid AND m.men <= v_end), 0) AS act
        FROM tmp_cost_works w) x
  GROUP BY x.proj_id;

  DROP TEMPORARY TABLE IF EXISTS tmp_cost_month;
  CREATE TEMPORARY TABLE tmp_cost_month (proj_id INT, men DATE,
    month_wage DECIMAL(18,2), month_material DECIMAL(18,2), month_mechanisms DECIMAL(18,2),
    month_done_wage DECIMAL(18,2), month_done_material DECIMAL(18,2), month_done_mechanisms DECIMAL(18,2),
    month_act_wage DECIMAL(18,2), month_act_material DECIMAL(18,2), month_act_mechanisms DECIMAL(18,2),
    PRIMARY KEY (proj_id, men));
  INSERT INTO tmp_cost_month
  WITH RECURSIVE mm (men) AS (
    SELECT v_first
    UNION ALL
    SELECT DATE_ADD(men, INTERVAL 1 MONTH) FROM mm WHERE DATE_ADD(men, INTERVAL 1 MONTH) <= v_end
  )
  SELECT x.proj_id, x.men,
         SUM(x.plan * x.u_wage), SUM(x.plan * x.u_mat), SUM(x.plan * x.u_mech),
         SUM(x.done * x.u_wage), SUM(x.done * x.u_mat), SUM(x.done * x.u_mech),
         SUM(x.act * x.u_wage), SUM(x.act * x.u_mat), SUM(x.act * x.u_mech)
  FROM (SELECT w.proj_id, w.u_wage, w.u_mat, w.u_mech, mm.men,
               IFNULL(tm.p_kiekis, 0) AS plan, IFNULL(tm.atl_kiekis, 0) AS act,
               IFNULL((SELECT SUM(d.kiekis) FROM turuz_diena d WHERE d.tid = w.tid AND d.diena BETWEEN mm.men AND LAST_DAY(mm.men)), 0) AS done
        FROM tmp_cost_works w
        CROSS JOIN mm
        LEFT JOIN turuz_menuo tm ON tm.tid = w.tid AND tm.men = mm.men) x
  GROUP BY x.proj_id, x.men;

  SELECT p.proj_id, IFNULL(c.username, IFNULL(r.adrorg, '')) AS customer, pr.proj_pavad AS project_name,
         p.proj_wage, p.proj_material, p.proj_mechanisms,
         p.proj_done_wage, p.proj_done_material, p.proj_done_mechanisms,
         p.proj_act_wage, p.proj_act_material, p.proj_act_mechanisms,
         m.month_wage, m.month_material, m.month_mechanisms,
         m.month_done_wage, m.month_done_material, m.month_done_mechanisms,
         m.month_act_wage, m.month_act_material, m.month_act_mechanisms,
         MONTH(m.men) AS month, YEAR(m.men) AS YEAR
  FROM tmp_cost_proj p
  JOIN tmp_cost_month m ON m.proj_id = p.proj_id
  JOIN uz_proj pr ON pr.proj_id = p.proj_id
  JOIN uz u ON u.uzid = pr.uzid
  LEFT JOIN uzsakovai c ON c.adrid = u.adrid_g
  LEFT JOIN refadr r ON r.adrid = u.adrid_g
  ORDER BY pr.proj_pavad, p.proj_id, m.men;

  DROP TEMPORARY TABLE IF EXISTS tmp_cost_month;
  DROP TEMPORARY TABLE IF EXISTS tmp_cost_proj;
  DROP TEMPORARY TABLE IF EXISTS tmp_cost_works;
END //
DELIMITER ;
