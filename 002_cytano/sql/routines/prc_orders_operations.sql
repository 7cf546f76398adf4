-- Orders with the progress of every workflow operation (frmProdOperOrders). Filters: product code
-- / name on any line of the order (p_from_begin '1': from the start, p_exact '1': whole code;
-- '0': any fragment), order date, primary (manager) term and production term ranges, each used
-- when its flag is '1' (dates as 'yyyy/MM/dd' or culture text), order numbers (p_delim-separated
-- uz.uznum or uzid), customer (uz.adrid_g, -1 all), order state (uz.uz_eil, -1 all). Customer
-- orders only (not 'T' purchase orders, 'Z' tenders, 'D' documents), not deleted, with lines.
-- → uzid (hidden), project (order number), customer, order_date, manager_term, production_term,
-- first_operation_column_id (hidden, grid index of the first operation column), total_products,
-- then one column "op_<chid>" per operation holding "done / total" (an_darb quantities against
-- the order's product quantity). The operation columns follow the OVES group, so the field list
-- is rewritten on every call.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_orders_operations //
CREATE PROCEDURE prc_orders_operations(
  IN p_from_begin VARCHAR(5), IN p_exact VARCHAR(5), IN p_code VARCHAR(100), IN p_name VARCHAR(255),
  IN p_project_order_date_from VARCHAR(30), IN p_project_order_date_to VARCHAR(30),
  IN p_manager_term_date_from VARCHAR(30), IN p_manager_term_date_to VARCHAR(30),
  IN p_production_term_date_from VARCHAR(30), IN p_production_term_date_to VARCHAR(30),
  IN p_filter_by_project_order_dates VARCHAR(5), IN p_filter_by_manager_term_dates VARCHAR(5),
  IN p_filter_by_production_term_dates VARCHAR(5), IN p_projects_orders_nums TEXT,
  IN p_customer_id VARCHAR(20), IN p_order_state_id VARCHAR(20), IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_cols TEXT DEFAULT '';
  DECLARE v_nums TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_projects_orders_nums, '')), ' ', ''), IFNULL(NULLIF(p_delim, ''), ';'), ',');
  DECLARE v_code VARCHAR(100) DEFAULT TRIM(IFNULL(p_code, ''));
  DECLARE v_name VARCHAR(255) DEFAULT TRIM(IFNULL(p_name, ''));

  SET SESSION group_concat_max_len = 1000000;

  DROP TEMPORARY TABLE IF EXISTS tmp_oper_orders;
  CREATE TEMPORARY TABLE tmp_oper_orders (uzid INT PRIMARY KEY, total_products DECIMAL(15,4));
  INSERT INTO tmp_oper_orders (uzid, total_products)
  SELECT u.uzid, SUM(t.tkiek)
  FROM uz u
  JOIN turuz t ON t.uzid = u.uzid AND t.del_date IS NULL
  WHERE u.del_date IS NULL AND u.uzpoz NOT IN ('T', 'Z', 'D')
    AND (IFNULL(p_filter_by_project_order_dates, '0') <> '1'
         OR DATE(u.uzdat) BETWEEN fnc_parse_date(p_project_order_date_from) AND fnc_parse_date(p_project_order_date_to))
    AND (IFNULL(p_filter_by_manager_term_dates, '0') <> '1'
         OR u.terminas BETWEEN fnc_parse_date(p_manager_term_date_from) AND fnc_parse_date(p_manager_term_date_to))
    AND (IFNULL(p_filter_by_production_term_dates, '0') <> '1'
         OR u.gam_terminas BETWEEN fnc_parse_date(p_production_term_date_from) AND fnc_parse_date(p_production_term_date_to))
    AND (v_nums = '' OR FIND_IN_SET(IFNULL(u.uznum, ''), v_nums) > 0 OR FIND_IN_SET(u.uzid, v_nums) > 0)
    AND (IFNULL(TRIM(p_customer_id), '') IN ('', '-1') OR u.adrid_g = TRIM(p_customer_id))
    AND (IFNULL(TRIM(p_order_state_id), '') IN ('', '-1') OR u.uz_eil = TRIM(p_order_state_id))
  GROUP BY u.uzid;

  IF v_code <> '' OR v_name <> '' THEN
    DELETE o FROM tmp_oper_orders o
    WHERE NOT EXISTS (
      SELECT 1 FROM turuz t
      LEFT JOIN goods_v g ON g.prid = t.prid
      LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
      WHERE t.uzid = o.uzid AND t.del_date IS NULL
        AND (v_code = ''
             OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND (IFNULL(g.g_kodas, '') = v_code OR CAST(t.prid AS CHAR) = v_code))
             OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT(v_code, '%') OR CAST(t.prid AS CHAR) LIKE CONCAT(v_code, '%')))
             OR (IFNULL(p_from_begin, '1') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT('%', v_code, '%') OR CAST(t.prid AS CHAR) LIKE CONCAT('%', v_code, '%'))))
        AND (v_name = ''
             OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND IFNULL(z.pr_pavad, '') = v_name)
             OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT(v_name, '%'))
             OR (IFNULL(p_from_begin, '1') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT('%', v_name, '%'))));
  END IF;

  DROP TEMPORARY TABLE IF EXISTS tmp_oper_list;
  CREATE TEMPORARY TABLE tmp_oper_list (chid INT PRIMARY KEY, pavad VARCHAR(255), eil INT);
  INSERT INTO tmp_oper_list (chid, pavad, eil)
  SELECT c.pgs_id, c.pavad, ROW_NUMBER() OVER (ORDER BY c.eil_nr, c.pgs_id)
  FROM pg_seima c
  JOIN pg_seima o ON o.pgs_id = c.parent_id AND o.kodas = 'OVES' AND o.del_date IS NULL
  WHERE c.del_date IS NULL;

  DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_orders_operations';
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
    ('prc_orders_operations', '0', 'uzid', 'Užs. id', 1, 0, '0', 0, 1, 1, 0, 0),
    ('prc_orders_operations', '0', 'project', 'Užsakymas', 0, 1, '', 1, 1, 1, 1, 0),
    ('prc_orders_operations', '0', 'customer', 'Užsakovas', 0, 2, '', 0, 1, 1, 0, 0),
    ('prc_orders_operations', '0', 'order_date', 'Užsakymo data', 0, 3, '#', 0, 1, 1, 0, 0),
    ('prc_orders_operations', '0', 'manager_term', 'Vadybininko terminas', 0, 4, '#', 0, 1, 1, 0, 0),
    ('prc_orders_operations', '0', 'production_term', 'Gamybos terminas', 0, 5, '#', 0, 1, 1, 0, 0),
    ('prc_orders_operations', '0', 'first_operation_column_id', 'Pirmos operacijos stulpelis', 1, 6, '0', 0, 1, 1, 0, 0),
    ('prc_orders_operations', '0', 'total_products', 'Gaminių kiekis', 0, 7, '0', 0, 1, 1, 2, 0);
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col)
  SELECT 'prc_orders_operations', '0', CONCAT('op_', chid), pavad, 0, 7 + eil, '', 0, 1, 1, 0, 0
  FROM tmp_oper_list ORDER BY eil;

  SELECT IFNULL(GROUP_CONCAT(CONCAT(', CONCAT(CAST(ROUND(IFNULL((SELECT SUM(a.kiekis) FROM an_darb a WHERE a.uzid = o.uzid AND a.chid = ', chid,
                                    '), 0)) AS SIGNED), '' / '', CAST(ROUND(o.total_products) AS SIGNED)) AS `op_', chid, '`')
                             ORDER BY eil SEPARATOR ''), '')
  INTO v_cols FROM tmp_oper_list;

  SET @prc_orders_operations_sql = CONCAT(
    'SELECT o.uzid, fnc_get_order_number(u.uzid, u.uznum, u.uzid) AS project, ',
    'IFNULL(c.username, IFNULL(r.adrorg, '''')) AS customer, DATE(u.uzdat) AS order_date, ',
    'u.terminas AS manager_term, u.gam_terminas AS production_term, ',
    '8 AS first_operation_column_id, CAST(ROUND(o.total_products) AS SIGNED) AS total_products', v_cols,
    ' FROM tmp_oper_orders o JOIN uz u ON u.uzid = o.uzid',
    ' LEFT JOIN uzsakovai c ON c.adrid = u.adrid_g LEFT JOIN refadr r ON r.adrid = u.adrid_g',
    ' ORDER BY u.uzdat, o.uzid');
  PREPARE stmt FROM @prc_orders_operations_sql;
  EXECUTE stmt;
  DEALLOCATE PREPARE stmt;
  DROP TEMPORARY TABLE IF EXISTS tmp_oper_list;
  DROP TEMPORARY TABLE IF EXISTS tmp_oper_orders;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_orders_operations';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_orders_operations', '0', 'uzid', 'Užs. id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_orders_operations', '0', 'project', 'Užsakymas', 0, 1, '', 1, 1, 1, 1, 0),
  ('prc_orders_operations', '0', 'customer', 'Užsakovas', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_orders_operations', '0', 'order_date', 'Užsakymo data', 0, 3, '#', 0, 1, 1, 0, 0),
  ('prc_orders_operations', '0', 'manager_term', 'Vadybininko terminas', 0, 4, '#', 0, 1, 1, 0, 0),
  ('prc_orders_operations', '0', 'production_term', 'Gamybos terminas', 0, 5, '#', 0, 1, 1, 0, 0),
  ('prc_orders_operations', '0', 'first_operation_column_id', 'Pirmos operacijos stulpelis', 1, 6, '0', 0, 1, 1, 0, 0),
  ('prc_orders_operations', '0', 'total_products', 'Gaminių kiekis', 0, 7, '0', 0, 1, 1, 2, 0);
