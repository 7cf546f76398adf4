-- Production machines report (frmGamKriaute, "Gamybos staklių ataskaita"): the work done on each
-- machine (stakles) from p_date_from to p_date_to (dates as 'yyyy-MM-dd' or culture text; empty =
-- open end), from the operations recorded in an_darb. Machines without work in the period show
-- zeros. → stid (hidden), machine, inv_nr, operation (the machine's OVES operation), orders,
-- products (quantity done), hours, workers, first_date, last_date, records.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_production_machines_report //
CREATE PROCEDURE prc_production_machines_report(IN p_date_from VARCHAR(30), IN p_date_to VARCHAR(30))
BEGIN
  DECLARE v_from DATE DEFAULT IFNULL(fnc_parse_date(p_date_from), '1000-01-01');
  DECLARE v_to DATE DEFAULT IFNULL(fnc_parse_date(p_date_to), '9999-12-31');

  SELECT s.stid, s.pavad AS machine, IFNULL(s.inv_nr, '') AS inv_nr, IFNULL(op.pavad, '') AS operation,
         COUNT(DISTINCT a.uzid) AS orders,
         CAST(ROUND(IFNULL(SUM(a.kiekis), 0)) AS SIGNED) AS products,
         IFNULL(SUM(a.laikas), 0) AS hours,
         IFNULL(GROUP_CONCAT(DISTINCT TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) ORDER BY d.d_pav SEPARATOR ', '), '') AS workers,
         MIN(a.data) AS first_date, MAX(a.data) AS last_date,
         COUNT(a.id) AS records
  FROM stakles s
  LEFT JOIN pg_seima op ON op.pgs_id = s.chid
  LEFT JOIN an_darb a ON a.stid = s.stid AND a.data BETWEEN v_from AND v_to
  LEFT JOIN dar d ON d.darid = a.darid
  WHERE s.del_date IS NULL
  GROUP BY s.stid, s.pavad, s.inv_nr, op.pavad
  ORDER BY s.pavad, s.stid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_production_machines_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_production_machines_report', '0', 'stid', 'Staklių id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_production_machines_report', '0', 'machine', 'Staklės', 0, 1, '', 1, 1, 1, 1, 0),
  ('prc_production_machines_report', '0', 'inv_nr', 'Inventorinis nr.', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_production_machines_report', '0', 'operation', 'Operacija', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_production_machines_report', '0', 'orders', 'Užsakymų', 0, 4, '0', 0, 1, 1, 2, 0),
  ('prc_production_machines_report', '0', 'products', 'Pagaminta, vnt.', 0, 5, '0', 0, 1, 1, 2, 0),
  ('prc_production_machines_report', '0', 'hours', 'Darbo valandos', 0, 6, '0.00', 0, 1, 1, 2, 0),
  ('prc_production_machines_report', '0', 'workers', 'Darbuotojai', 0, 7, '', 0, 1, 1, 0, 0),
  ('prc_production_machines_report', '0', 'first_date', 'Pirmas darbas', 0, 8, '#', 0, 1, 1, 0, 0),
  ('prc_production_machines_report', '0', 'last_date', 'Paskutinis darbas', 0, 9, '#', 0, 1, 1, 0, 0),
  ('prc_production_machines_report', '0', 'records', 'Įrašų', 0, 10, '0', 0, 1, 1, 2, 0);
