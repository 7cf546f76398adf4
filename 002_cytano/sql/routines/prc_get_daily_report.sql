-- Daily report of the work done on p_date (frmDienosAtaskaita, "Dienos ataskaita"; 'yyyy-MM-dd'
-- or culture date text): one row per work day record (turuz_diena) of that day.
-- → id (hidden), projektas, samata, darbas, vnt, kiekis (done that day), laikas (hours of the
-- record), darbuotojai (workers, turuz_diena_darb), dienos_val / nakties_val / viso_val (their day,
-- night and total hours), darbuotoju_sk.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_daily_report //
CREATE PROCEDURE prc_get_daily_report(IN p_date VARCHAR(30))
BEGIN
  DECLARE v_date DATE DEFAULT IFNULL(fnc_parse_date(p_date), CURDATE());
  SELECT td.id,
         COALESCE(p.proj_pavad, (SELECT MAX(p2.proj_pavad) FROM uz_proj p2 WHERE p2.uzid = u.uzid), fnc_get_order_number(u.uzid, u.uznum, u.uzid), '') AS projektas,
         IFNULL(e.etap_pavad, '') AS samata,
         IFNULL(z.pr_pavad, '') AS darbas,
         IFNULL(g.gvnt, '') AS vnt,
         td.kiekis, td.laikas,
         IFNULL((SELECT GROUP_CONCAT(TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) ORDER BY d.d_pav SEPARATOR ', ')
                 FROM turuz_diena_darb w JOIN dar d ON d.darid = w.darid WHERE w.td_id = td.id), '') AS darbuotojai,
         ROUND(IFNULL((SELECT SUM(TIME_TO_SEC(w.d_val)) FROM turuz_diena_darb w WHERE w.td_id = td.id), 0) / 3600, 2) AS dienos_val,
         ROUND(IFNULL((SELECT SUM(TIME_TO_SEC(w.n_val)) FROM turuz_diena_darb w WHERE w.td_id = td.id), 0) / 3600, 2) AS nakties_val,
         ROUND(IFNULL((SELECT SUM(IFNULL(TIME_TO_SEC(w.d_val), 0) + IFNULL(TIME_TO_SEC(w.n_val), 0)) FROM turuz_diena_darb w WHERE w.td_id = td.id), 0) / 3600, 2) AS viso_val,
         (SELECT COUNT(DISTINCT w.darid) FROM turuz_diena_darb w WHERE w.td_id = td.id) AS darbuotoju_sk
  FROM turuz_diena td
  LEFT JOIN turuz t ON t.tid = td.tid
  LEFT JOIN uz u ON u.uzid = IFNULL(td.uzid, t.uzid)
  LEFT JOIN uz_proj_etap e ON e.uzid = t.uzid
  LEFT JOIN uz_proj p ON p.proj_id = e.proj_id
  LEFT JOIN goods_v g ON g.prid = t.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE td.diena = v_date
  ORDER BY projektas, samata, td.id;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_get_daily_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_get_daily_report', '0', 'id', 'Įrašo id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_get_daily_report', '0', 'projektas', 'Projektas', 0, 1, '', 1, 1, 1, 1, 0),
  ('prc_get_daily_report', '0', 'samata', 'Sąmata', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_get_daily_report', '0', 'darbas', 'Darbas', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_get_daily_report', '0', 'vnt', 'Mato vnt.', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_get_daily_report', '0', 'kiekis', 'Atliktas kiekis', 0, 5, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_daily_report', '0', 'laikas', 'Darbo laikas, val.', 0, 6, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_daily_report', '0', 'darbuotojai', 'Darbuotojai', 0, 7, '', 0, 1, 1, 0, 0),
  ('prc_get_daily_report', '0', 'dienos_val', 'Dienos val.', 0, 8, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_daily_report', '0', 'nakties_val', 'Nakties val.', 0, 9, '0.00', 0, 1, 1, 2, 0),
  ('prc_get_daily_report', '0', 'viso_val', 'Iš viso val.', 0, 10, '0.00', 1, 1, 1, 2, 0),
  ('prc_get_daily_report', '0', 'darbuotoju_sk', 'Darbuotojų', 0, 11, '0', 0, 1, 1, 2, 0);
