-- Lines (products) of one order with the progress of every workflow operation
-- (frmProdOperOrdersPositions); product code / name filter as in prc_orders_operations.
-- → tid (hidden), ware_name_column_id (hidden: grid index of WareName), first_operation_column_id
-- (hidden), WareStateColor (hidden: the product's colour, light green when every operation is
-- done, yellow when some work is done, '' when none), ware_code, WareName, unit, ProductQuantity,
-- then "op_<chid>" per operation holding "done / quantity". Field list rewritten on every call.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_order_positions_operations //
CREATE PROCEDURE prc_order_positions_operations(IN p_uzid VARCHAR(20), IN p_from_begin VARCHAR(5), IN p_exact VARCHAR(5), IN p_code VARCHAR(100), IN p_name VARCHAR(255))
BEGIN
  DECLARE v_cols TEXT DEFAULT '';
  DECLARE v_code VARCHAR(100) DEFAULT TRIM(IFNULL(p_code, ''));
  DECLARE v_name VARCHAR(255) DEFAULT TRIM(IFNULL(p_name, ''));
  DECLARE v_ops INT DEFAULT 0;

  SET SESSION group_concat_max_len = 1000000;

  DROP TEMPORARY TABLE IF EXISTS tmp_oper_list;
  CREATE TEMPORARY TABLE tmp_oper_list (chid INT PRIMARY KEY, pavad VARCHAR(255), eil INT);
  INSERT INTO tmp_oper_list (chid, pavad, eil)
  SELECT c.pgs_id, c.pavad, ROW_NUMBER() OVER (ORDER BY c.eil_nr, c.pgs_id)
  FROM pg_seima c
  JOIN pg_seima o ON o.pgs_id = c.parent_id AND o.kodas = 'OVES' AND o.del_date IS NULL
  WHERE c.del_date IS NULL;

  DROP TEMPORARY TABLE IF EXISTS tmp_oper_lines;
  CREATE TEMPORARY TABLE tmp_oper_lines (tid INT PRIMARY KEY, ware_code VARCHAR(100), ware_name VARCHAR(255), unit VARCHAR(20), qty DECIMAL(15,4), state_color VARCHAR(10));
  INSERT INTO tmp_oper_lines (tid, ware_code, ware_name, unit, qty, state_color)
  SELECT t.tid, IFNULL(NULLIF(g.g_kodas, ''), CAST(t.prid AS CHAR)), IFNULL(z.pr_pavad, ''), IFNULL(g.gvnt, ''), t.tkiek, ''
  FROM turuz t
  LEFT JOIN goods_v g ON g.prid = t.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE t.uzid = p_uzid AND t.del_date IS NULL
    AND (v_code = ''
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND (IFNULL(g.g_kodas, '') = v_code OR CAST(t.prid AS CHAR) = v_code))
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT(v_code, '%') OR CAST(t.prid AS CHAR) LIKE CONCAT(v_code, '%')))
         OR (IFNULL(p_from_begin, '1') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT('%', v_code, '%') OR CAST(t.prid AS CHAR) LIKE CONCAT('%', v_code, '%'))))
    AND (v_name = ''
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND IFNULL(z.pr_pavad, '') = v_name)
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT(v_name, '%'))
         OR (IFNULL(p_from_begin, '1') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT('%', v_name, '%')));

  SELECT COUNT(*) INTO v_ops FROM tmp_oper_list;
  -- Colour of the product: every operation done for the whole quantity, or some work done.
  UPDATE tmp_oper_lines l
  SET l.state_color = CASE
      WHEN v_ops > 0
       AND NOT EXISTS (SELECT 1 FROM tmp_oper_list x
                       WHERE IFNULL((SELECT SUM(a.kiekis) FROM an_darb a WHERE a.tid = l.tid AND a.chid = x.chid), 0) < l.qty) THEN '#90EE90'
      WHEN EXISTS (SELECT 1 FROM an_darb a WHERE a.tid = l.tid AND a.kiekis > 0) THEN '#FFFF99'
      ELSE '' END;

  DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_order_positions_operations';
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
    ('prc_order_positions_operations', '0', 'tid', 'Eilutės id', 1, 0, '0', 0, 1, 1, 0, 0),
    ('prc_order_positions_operations', '0', 'ware_name_column_id', 'Pavadinimo stulpelis', 1, 1, '0', 0, 1, 1, 0, 0),
    ('prc_order_positions_operations', '0', 'first_operation_column_id', 'Pirmos operacijos stulpelis', 1, 2, '0', 0, 1, 1, 0, 0),
    ('prc_order_positions_operations', '0', 'WareStateColor', 'Būsenos spalva', 1, 3, '', 0, 1, 1, 0, 0),
    ('prc_order_positions_operations', '0', 'ware_code', 'Kodas', 0, 4, '', 0, 1, 1, 1, 0),
    ('prc_order_positions_operations', '0', 'WareName', 'Gaminys', 0, 5, '', 1, 1, 1, 0, 0),
    ('prc_order_positions_operations', '0', 'unit', 'Mato vnt.', 0, 6, '', 0, 1, 1, 0, 0),
    ('prc_order_positions_operations', '0', 'ProductQuantity', 'Kiekis', 0, 7, '0', 0, 1, 1, 2, 0);
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col)
  SELECT 'prc_order_positions_operations', '0', CONCAT('op_', chid), pavad, 0, 7 + eil, '', 0, 1, 1, 0, 0
  FROM tmp_oper_list ORDER BY eil;

  SELECT IFNULL(GROUP_CONCAT(CONCAT(', CONCAT(CAST(ROUND(IFNULL((SELECT SUM(a.kiekis) FROM an_darb a WHERE a.tid = l.tid AND a.chid = ', chid,
                                    '), 0)) AS SIGNED), '' / '', CAST(ROUND(l.qty) AS SIGNED)) AS `op_', chid, '`')
                             ORDER BY eil SEPARATOR ''), '')
  INTO v_cols FROM tmp_oper_list;

  SET @prc_order_positions_operations_sql = CONCAT(
    'SELECT l.tid, 5 AS ware_name_column_id, 8 AS first_operation_column_id, l.state_color AS WareStateColor, ',
    'l.ware_code, l.ware_name AS WareName, l.unit, CAST(ROUND(l.qty) AS SIGNED) AS ProductQuantity', v_cols,
    ' FROM tmp_oper_lines l ORDER BY l.tid');
  PREPARE stmt FROM @prc_order_positions_operations_sql;
  EXECUTE stmt;
  DEALLOCATE PREPARE stmt;
  DROP TEMPORARY TABLE IF EXISTS tmp_oper_lines;
  DROP TEMPORARY TABLE IF EXISTS tmp_oper_list;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_order_positions_operations';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_order_positions_operations', '0', 'tid', 'Eilutės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_order_positions_operations', '0', 'ware_name_column_id', 'Pavadinimo stulpelis', 1, 1, '0', 0, 1, 1, 0, 0),
  ('prc_order_positions_operations', '0', 'first_operation_column_id', 'Pirmos operacijos stulpelis', 1, 2, '0', 0, 1, 1, 0, 0),
  ('prc_order_positions_operations', '0', 'WareStateColor', 'Būsenos spalva', 1, 3, '', 0, 1, 1, 0, 0),
  ('prc_order_positions_operations', '0', 'ware_code', 'Kodas', 0, 4, '', 0, 1, 1, 1, 0),
  ('prc_order_positions_operations', '0', 'WareName', 'Gaminys', 0, 5, '', 1, 1, 1, 0, 0),
  ('prc_order_positions_operations', '0', 'unit', 'Mato vnt.', 0, 6, '', 0, 1, 1, 0, 0),
  ('prc_order_positions_operations', '0', 'ProductQuantity', 'Kiekis', 0, 7, '0', 0, 1, 1, 2, 0);
