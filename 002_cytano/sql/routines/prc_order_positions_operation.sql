-- Lines of one order for one workflow operation (frmProdOperOrdersPositionsOperation); product
-- filter as in prc_orders_operations. → tid (hidden), ware_name_column_id (hidden: 5),
-- WareStateColor (hidden: light green when the operation is done for the whole quantity, yellow
-- when partly, light red when not started), operation, ware_code, WareName, ProductQuantity,
-- last_date, workers, machines, hours, remaining, done (last column, coloured by the state).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_order_positions_operation //
CREATE PROCEDURE prc_order_positions_operation(IN p_uzid VARCHAR(20), IN p_chid VARCHAR(20), IN p_from_begin VARCHAR(5), IN p_exact VARCHAR(5), IN p_code VARCHAR(100), IN p_name VARCHAR(255))
BEGIN
  DECLARE v_code VARCHAR(100) DEFAULT TRIM(IFNULL(p_code, ''));
  DECLARE v_name VARCHAR(255) DEFAULT TRIM(IFNULL(p_name, ''));

  SELECT x.tid, 5 AS ware_name_column_id,
         CASE WHEN x.done >= x.qty AND x.qty > 0 THEN '#90EE90' WHEN x.done > 0 THEN '#FFFF99' ELSE '#FF9999' END AS WareStateColor,
         x.operation, x.ware_code, x.WareName,
         CAST(ROUND(x.qty) AS SIGNED) AS ProductQuantity,
         x.last_date, x.workers, x.machines, x.hours,
         CAST(ROUND(GREATEST(x.qty - x.done, 0)) AS SIGNED) AS remaining,
         CAST(ROUND(x.done) AS SIGNED) AS done
  FROM (
    SELECT t.tid, t.tkiek AS qty, IFNULL(op.pavad, '') AS operation,
           IFNULL(NULLIF(g.g_kodas, ''), CAST(t.prid AS CHAR)) AS ware_code, IFNULL(z.pr_pavad, '') AS WareName,
           IFNULL((SELECT SUM(a.kiekis) FROM an_darb a WHERE a.tid = t.tid AND a.chid = p_chid), 0) AS done,
           (SELECT MAX(a.data) FROM an_darb a WHERE a.tid = t.tid AND a.chid = p_chid) AS last_date,
           IFNULL((SELECT GROUP_CONCAT(DISTINCT TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) SEPARATOR ', ')
                   FROM an_darb a JOIN dar d ON d.darid = a.darid WHERE a.tid = t.tid AND a.chid = p_chid), '') AS workers,
           IFNULL((SELECT GROUP_CONCAT(DISTINCT s.pavad SEPARATOR ', ')
                   FROM an_darb a JOIN stakles s ON s.stid = a.stid WHERE a.tid = t.tid AND a.chid = p_chid), '') AS machines,
           IFNULL((SELECT SUM(a.laikas) FROM an_darb a WHERE a.tid = t.tid AND a.chid = p_chid), 0) AS hours
    FROM turuz t
    LEFT JOIN goods_v g ON g.prid = t.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
    LEFT JOIN pg_seima op ON op.pgs_id = p_chid
    WHERE t.uzid = p_uzid AND t.del_date IS NULL
      AND (v_code = ''
           OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND (IFNULL(g.g_kodas, '') = v_code OR CAST(t.prid AS CHAR) = v_code))
           OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT(v_code, '%') OR CAST(t.prid AS CHAR) LIKE CONCAT(v_code, '%')))
           OR (IFNULL(p_from_begin, '1') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT('%', v_code, '%') OR CAST(t.prid AS CHAR) LIKE CONCAT('%', v_code, '%'))))
      AND (v_name = ''
           OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND IFNULL(z.pr_pavad, '') = v_name)
           OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT(v_name, '%'))
           OR (IFNULL(p_from_begin, '1') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT('%', v_name, '%')))
  ) x
  ORDER BY x.tid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_order_positions_operation';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_order_positions_operation', '0', 'tid', 'Eilutės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'ware_name_column_id', 'Pavadinimo stulpelis', 1, 1, '0', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'WareStateColor', 'Būsenos spalva', 1, 2, '', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'operation', 'Operacija', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'ware_code', 'Kodas', 0, 4, '', 0, 1, 1, 1, 0),
  ('prc_order_positions_operation', '0', 'WareName', 'Gaminys', 0, 5, '', 1, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'ProductQuantity', 'Kiekis', 0, 6, '0', 0, 1, 1, 2, 0),
  ('prc_order_positions_operation', '0', 'last_date', 'Paskutinį kartą', 0, 7, '#', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'workers', 'Darbuotojai', 0, 8, '', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'machines', 'Staklės', 0, 9, '', 0, 1, 1, 0, 0),
  ('prc_order_positions_operation', '0', 'hours', 'Valandos', 0, 10, '0.00', 0, 1, 1, 2, 0),
  ('prc_order_positions_operation', '0', 'remaining', 'Liko', 0, 11, '0', 0, 1, 1, 2, 0),
  ('prc_order_positions_operation', '0', 'done', 'Atlikta', 0, 12, '0', 1, 1, 1, 2, 0);
