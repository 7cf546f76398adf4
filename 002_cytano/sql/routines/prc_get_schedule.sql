-- FormSchedule (Dienotvarkė): the day-by-day schedule of employees for p_date_from .. p_date_to
-- (text dates; today when empty; at most 366 days) and employee p_darid (-1 / 0 / '' = all):
-- CRM meetings (crm_susitikimai), machine reservations they carry out (turuz_nuom), projects
-- they are planned for (proj_darbuotojai) and work recorded for them (turuz_diena_darb), one row
-- per day and item, numbered by id first (ucDGV finds a row again by a number in its first
-- column).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_schedule //
CREATE PROCEDURE prc_get_schedule(IN p_date_from VARCHAR(40), IN p_date_to VARCHAR(40), IN p_darid VARCHAR(20))
BEGIN
  DECLARE v_from DATE DEFAULT IFNULL(fnc_parse_date(p_date_from), CURDATE());
  DECLARE v_to DATE DEFAULT IFNULL(fnc_parse_date(p_date_to), v_from);
  DECLARE v_all TINYINT DEFAULT IFNULL(TRIM(p_darid), '') IN ('', '-1', '0');
  IF v_to < v_from THEN SET v_to = v_from; END IF;
  IF v_to > v_from + INTERVAL 365 DAY THEN SET v_to = v_from + INTERVAL 365 DAY; END IF;
  WITH RECURSIVE dienos (diena) AS (
    SELECT v_from UNION ALL SELECT diena + INTERVAL 1 DAY FROM dienos WHERE diena < v_to
  )
  SELECT ROW_NUMBER() OVER (ORDER BY s.diena, darbuotojas, s.laikas, s.tipas, s.uzsakymas, s.aprasymas, s.darid) AS id,
    s.diena AS data, s.laikas, s.darid,
    TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS darbuotojas,
    s.tipas, IFNULL(s.uzsakymas, '') AS uzsakymas, IFNULL(s.klientas, '') AS klientas,
    IFNULL(s.aprasymas, '') AS aprasymas, s.valandos
  FROM (
    SELECT DATE(c.sus_data) AS diena, DATE_FORMAT(c.sus_data, '%H:%i') AS laikas, c.darid, 'Susitikimas' AS tipas,
      '' AS uzsakymas, COALESCE(NULLIF(TRIM(r.adrorg), ''), u.username) AS klientas,
      TRIM(CONCAT(IFNULL(v.veiksmas, ''), IF(m.miestas IS NULL, '', CONCAT(', ', m.miestas)),
                  IF(IFNULL(c.pastaba, '') = '', '', CONCAT(': ', c.pastaba)))) AS aprasymas,
      0 AS valandos
    FROM crm_susitikimai c
    LEFT JOIN refadr r ON r.adrid = c.adrid
    LEFT JOIN uzsakovai u ON u.adrid = c.adrid
    LEFT JOIN zod_veiksmai v ON v.veiksmas_id = c.veiksmas_id
    LEFT JOIN zod_miestai m ON m.id = c.miestas_id
    WHERE c.del_date IS NULL AND DATE(c.sus_data) BETWEEN v_from AND v_to
      AND (v_all OR c.darid = TRIM(p_darid))
    UNION ALL
    SELECT k.diena, '', n.darid, 'Mechanizmo rezervacija', fnc_get_order_number(o.uzid, o.uznum, o.uzid),
      COALESCE(NULLIF(TRIM(r.adrorg), ''), u.username), IFNULL(z.pr_pavad, CAST(n.prid AS CHAR)), 0
    FROM dienos k
    JOIN turuz_nuom n ON k.diena BETWEEN n.nuo_dat AND IFNULL(n.iki_dat, n.nuo_dat)
    LEFT JOIN uz o ON o.uzid = n.uzid
    LEFT JOIN refadr r ON r.adrid = o.adrid_g
    LEFT JOIN uzsakovai u ON u.adrid = o.adrid_g
    LEFT JOIN goods_v g ON g.prid = n.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
    WHERE n.del_date IS NULL AND n.darid IS NOT NULL AND (v_all OR n.darid = TRIM(p_darid))
    UNION ALL
    SELECT k.diena, '', pd.darid, 'Projektas', fnc_get_order_number(o.uzid, o.uznum, o.uzid),
      COALESCE(NULLIF(TRIM(r.adrorg), ''), u.username), IFNULL(p.proj_pavad, ''), 0
    FROM dienos k
    JOIN proj_darbuotojai pd ON k.diena BETWEEN pd.darbo_pradzia AND IFNULL(pd.darbo_pabaiga, pd.darbo_pradzia)
    JOIN uz o ON o.uzid = pd.uzid
    LEFT JOIN uz_proj p ON p.proj_id = (SELECT MIN(p2.proj_id) FROM uz_proj p2 WHERE p2.uzid = o.uzid)
    LEFT JOIN refadr r ON r.adrid = o.adrid_g
    LEFT JOIN uzsakovai u ON u.adrid = o.adrid_g
    WHERE pd.del_date IS NULL AND o.del_date IS NULL AND (v_all OR pd.darid = TRIM(p_darid))
    UNION ALL
    SELECT t.diena, '', w.darid, 'Darbas', fnc_get_order_number(o.uzid, o.uznum, o.uzid),
      COALESCE(NULLIF(TRIM(r.adrorg), ''), u.username), IFNULL(z.pr_pavad, ''),
      ROUND((IFNULL(TIME_TO_SEC(w.d_val), 0) + IFNULL(TIME_TO_SEC(w.n_val), 0)) / 3600, 2)
    FROM turuz_diena_darb w
    JOIN turuz_diena t ON t.id = w.td_id
    LEFT JOIN uz o ON o.uzid = t.uzid
    LEFT JOIN refadr r ON r.adrid = o.adrid_g
    LEFT JOIN uzsakovai u ON u.adrid = o.adrid_g
    LEFT JOIN turuz tu ON tu.tid = t.tid
    LEFT JOIN goods_v g ON g.prid = tu.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
    WHERE t.diena BETWEEN v_from AND v_to AND (v_all OR w.darid = TRIM(p_darid))
  ) s
  LEFT JOIN dar d ON d.darid = s.darid
  ORDER BY s.diena, darbuotojas, s.laikas, s.tipas;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_schedule';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_get_schedule', '0', 'id', 'Eil. Nr.', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'data', 'Data', 0, 1, '#', 1, 1, 1, 1, 0),
  ('prc_get_schedule', '0', 'laikas', 'Laikas', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'darid', 'Darbuotojo id', 1, 3, '0', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'darbuotojas', 'Darbuotojas', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'tipas', 'Veikla', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'uzsakymas', 'Užsakymas', 0, 6, '', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'klientas', 'Klientas', 0, 7, '', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'aprasymas', 'Aprašymas', 0, 8, '', 0, 1, 1, 0, 0),
  ('prc_get_schedule', '0', 'valandos', 'Darbo val.', 0, 9, '0.00', 0, 1, 1, 2, 0);
