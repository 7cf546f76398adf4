-- Stock balances and movements for a period (frmResidualsMovementsReport). Movements are the lines
-- (scd) of documents not deleted, signed by scn.scntip ('P', 'GP' in; 'S', 'GT', 'N' out), dated by
-- operation date (p_which_date '0': scnopdat, else scndat) or document date ('1'). Per stock card
-- (sck): the balance before p_bal_begin_date, in and out within the period, the balance at
-- p_bal_end_date, each with its cost (quantity * the card's unit cost, else the product's gsavik).
-- p_rep_type '0': summary by product and warehouse (ds '0'); '1': detailed by stock card with its
-- receipt document, supplier and order (ds '1').
-- Filters (empty or -1: none): product code p_code (p_code_full '1' exact; else from the start
-- when p_FromBegin '1', a fragment when p_fragment '1'), name p_name (from the start or a fragment
-- the same way), catalogue groups p_group_id_list (',' or p_delim separated), product types
-- p_cat_type and warehouses p_store (p_delim separated), customer p_customer and order number
-- p_ord_num of the card's order (uz), producer p_producer. p_which_rests: the position of the
-- prc_shown_in_residues row (1 non-zero, 2 positive, 3 negative, 4 zero end balance; 0 all rows
-- with a balance or movement). p_full_gr_path '1': the group's full path. p_ord_col / p_ord_dir:
-- order by that result column. p_mydarid and p_lith are accepted and not used.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_residuals_movements_report //
CREATE PROCEDURE prc_residuals_movements_report(IN p_rep_type VARCHAR(5), IN p_mydarid VARCHAR(20), IN p_code_full VARCHAR(5),
  IN p_FromBegin VARCHAR(5), IN p_fragment VARCHAR(5), IN p_code VARCHAR(100), IN p_name VARCHAR(255),
  IN p_ord_col VARCHAR(64), IN p_ord_dir VARCHAR(10), IN p_full_gr_path VARCHAR(5), IN p_group_id_list TEXT,
  IN p_bal_begin_date VARCHAR(30), IN p_bal_end_date VARCHAR(30), IN p_cat_type TEXT, IN p_store TEXT,
  IN p_customer VARCHAR(20), IN p_producer VARCHAR(20), IN p_ord_num VARCHAR(50), IN p_lith VARCHAR(100),
  IN p_which_date VARCHAR(5), IN p_which_rests VARCHAR(5), IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_from DATE DEFAULT IFNULL(fnc_parse_date(p_bal_begin_date), '1000-01-01');
  DECLARE v_to DATE DEFAULT IFNULL(fnc_parse_date(p_bal_end_date), '9999-12-31');
  DECLARE v_delim VARCHAR(5) DEFAULT IF(IFNULL(p_delim, '') = '', '.', p_delim);
  DECLARE v_groups TEXT DEFAULT REPLACE(REPLACE(REPLACE(TRIM(IFNULL(p_group_id_list, '')), v_delim, ','), ';', ','), ' ', '');
  DECLARE v_types TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_cat_type, '')), v_delim, ','), ' ', '');
  DECLARE v_stores TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_store, '')), v_delim, ','), ' ', '');
  DECLARE v_code VARCHAR(100) DEFAULT TRIM(IFNULL(p_code, ''));
  DECLARE v_name VARCHAR(255) DEFAULT TRIM(IFNULL(p_name, ''));
  DECLARE v_frag INT DEFAULT TRIM(IFNULL(p_fragment, '')) = '1' AND TRIM(IFNULL(p_FromBegin, '')) <> '1';
  DECLARE v_rests VARCHAR(5) DEFAULT TRIM(IFNULL(p_which_rests, '0'));
  DECLARE v_detailed INT DEFAULT TRIM(IFNULL(p_rep_type, '0')) = '1';
  DECLARE v_cols TEXT;
  DECLARE v_order VARCHAR(200);

  -- Group names, or full paths without the root.
  DROP TEMPORARY TABLE IF EXISTS tmp_rmr_groups;
  CREATE TEMPORARY TABLE tmp_rmr_groups (pgs_id INT PRIMARY KEY, group_name VARCHAR(1000)) DEFAULT CHARSET=utf8mb4;
  INSERT INTO tmp_rmr_groups (pgs_id, group_name)
  WITH RECURSIVE up AS (
    SELECT g.pgs_id AS leaf, g.parent_id, CAST(g.pavad AS CHAR(1000)) AS path, 0 AS lvl
    FROM pg_seima g
    UNION ALL
    SELECT up.leaf, p.parent_id, CONCAT(p.pavad, ' / ', up.path), up.lvl + 1
    FROM up JOIN pg_seima p ON p.pgs_id = up.parent_id AND p.kodas <> 'root' AND p.pgs_id <> up.leaf
    WHERE up.lvl < 30 AND TRIM(IFNULL(p_full_gr_path, '')) = '1'
  )
  SELECT leaf, path FROM (
    SELECT leaf, path, ROW_NUMBER() OVER (PARTITION BY leaf ORDER BY lvl DESC) AS rn FROM up
  ) x WHERE rn = 1;

  -- Balances and movements of every stock card that passes the filters.
  DROP TEMPORARY TABLE IF EXISTS tmp_rmr_cards;
  CREATE TEMPORARY TABLE tmp_rmr_cards DEFAULT CHARSET=utf8mb4 AS
  SELECT k.sckid, k.prid, k.paid,
         IFNULL(NULLIF(TRIM(g.g_kodas), ''), CAST(k.prid AS CHAR)) AS product_code,
         IFNULL(z.pr_pavad, '') AS product_name,
         IFNULL(gr.group_name, '') AS group_name,
         IFNULL(g.gvnt, '') AS unit,
         IFNULL(s.pavad, '') AS warehouse,
         ROUND(IF(k.sckkaina <> 0, k.sckkaina / 10000, IFNULL(g.gsavik, 0)), 4) AS unit_cost,
         IFNULL(m.qty_begin, 0) AS qty_begin, IFNULL(m.qty_in, 0) AS qty_in,
         IFNULL(m.qty_out, 0) AS qty_out, IFNULL(m.qty_end, 0) AS qty_end,
         k.adrid, k.uzid
  FROM sck k
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  LEFT JOIN tmp_rmr_groups gr ON gr.pgs_id = g.pgs_id
  LEFT JOIN sandeliai s ON s.paid = k.paid
  LEFT JOIN uz u ON u.uzid = k.uzid
  LEFT JOIN (
    SELECT d.sckid,
           SUM(IF(mv.mdate < v_from, mv.q, 0)) AS qty_begin,
           SUM(IF(mv.mdate BETWEEN v_from AND v_to AND mv.q > 0, mv.q, 0)) AS qty_in,
           SUM(IF(mv.mdate BETWEEN v_from AND v_to AND mv.q < 0, -mv.q, 0)) AS qty_out,
           SUM(IF(mv.mdate <= v_to, mv.q, 0)) AS qty_end
    FROM scd d
    JOIN (SELECT d2.scdid,
                 IF(TRIM(IFNULL(p_which_date, '')) = '1', n.scndat, COALESCE(n.scnopdat, n.scndat)) AS mdate,
                 d2.scdkiek * CASE n.scntip WHEN 'P' THEN 1 WHEN 'GP' THEN 1 WHEN 'S' THEN -1 WHEN 'GT' THEN -1 WHEN 'N' THEN -1 ELSE 0 END AS q
          FROM scd d2 JOIN scn n ON n.scnid = d2.scnid AND n.del_date IS NULL) mv ON mv.scdid = d.scdid
    GROUP BY d.sckid
  ) m ON m.sckid = k.sckid
  WHERE (v_code = ''
         OR (TRIM(IFNULL(p_code_full, '')) = '1' AND (g.g_kodas = v_code OR CAST(k.prid AS CHAR) = v_code))
         OR (TRIM(IFNULL(p_code_full, '')) <> '1' AND NOT v_frag AND (g.g_kodas LIKE CONCAT(v_code, '%') OR CAST(k.prid AS CHAR) LIKE CONCAT(v_code, '%')))
         OR (TRIM(IFNULL(p_code_full, '')) <> '1' AND v_frag AND (g.g_kodas LIKE CONCAT('%', v_code, '%') OR CAST(k.prid AS CHAR) LIKE CONCAT('%', v_code, '%'))))
    AND (v_name = '' OR z.pr_pavad LIKE IF(v_frag, CONCAT('%', v_name, '%'), CONCAT(v_name, '%')))
    AND (v_groups = '' OR FIND_IN_SET(CAST(g.pgs_id AS CHAR), v_groups) > 0)
    AND (v_types = '' OR FIND_IN_SET(TRIM(g.tipas), v_types) > 0)
    AND (v_stores = '' OR FIND_IN_SET(CAST(k.paid AS CHAR), v_stores) > 0)
    AND (IFNULL(TRIM(p_customer), '') IN ('', '-1') OR u.adrid_g = TRIM(p_customer))
    AND (IFNULL(TRIM(p_producer), '') IN ('', '-1') OR g.gamintojas = TRIM(p_producer))
    AND (IFNULL(TRIM(p_ord_num), '') = '' OR u.uznum LIKE CONCAT('%', TRIM(p_ord_num), '%'));

  DROP TEMPORARY TABLE IF EXISTS tmp_rmr_result;
  IF v_detailed THEN
    CREATE TEMPORARY TABLE tmp_rmr_result DEFAULT CHARSET=utf8mb4 AS
    SELECT c.sckid,
           (SELECT n.scndat FROM scd d JOIN scn n ON n.scnid = d.scnid AND n.del_date IS NULL
            WHERE d.sckid = c.sckid AND n.scntip = 'P' ORDER BY n.scndat, n.scnid LIMIT 1) AS inc_doc_date,
           IFNULL((SELECT n.scnnr FROM scd d JOIN scn n ON n.scnid = d.scnid AND n.del_date IS NULL
            WHERE d.sckid = c.sckid AND n.scntip = 'P' ORDER BY n.scndat, n.scnid LIMIT 1), '') AS inc_doc_no,
           IFNULL(r.adrorg, '') AS supplier,
           IFNULL(u.uznum, '') AS order_no,
           IFNULL(cu.adrorg, '') AS customer,
           c.product_code, c.product_name, c.group_name, c.unit, c.warehouse, c.unit_cost,
           ROUND(c.qty_begin, 3) AS qty_begin, ROUND(c.qty_begin * c.unit_cost, 2) AS tot_cost_begin,
           ROUND(c.qty_in, 3) AS qty_in, ROUND(c.qty_in * c.unit_cost, 2) AS cost_in,
           ROUND(c.qty_out, 3) AS qty_out, ROUND(c.qty_out * c.unit_cost, 2) AS cost_out,
           ROUND(c.qty_end, 3) AS qty_end, ROUND(c.qty_end * c.unit_cost, 2) AS tot_cost_end
    FROM tmp_rmr_cards c
    LEFT JOIN refadr r ON r.adrid = c.adrid
    LEFT JOIN uz u ON u.uzid = c.uzid
    LEFT JOIN refadr cu ON cu.adrid = u.adrid_g;
    SET v_cols = ',sckid,inc_doc_date,inc_doc_no,supplier,order_no,customer,product_code,product_name,group_name,unit,warehouse,unit_cost,qty_begin,tot_cost_begin,qty_in,cost_in,qty_out,cost_out,qty_end,tot_cost_end,';
  ELSE
    CREATE TEMPORARY TABLE tmp_rmr_result DEFAULT CHARSET=utf8mb4 AS
    SELECT c.prid, c.product_code, c.product_name, c.group_name, c.unit, c.warehouse,
           ROUND(SUM(c.qty_begin), 3) AS qty_begin, ROUND(SUM(c.qty_begin * c.unit_cost), 2) AS tot_cost_begin,
           ROUND(SUM(c.qty_in), 3) AS qty_in, ROUND(SUM(c.qty_in * c.unit_cost), 2) AS cost_in,
           ROUND(SUM(c.qty_out), 3) AS qty_out, ROUND(SUM(c.qty_out * c.unit_cost), 2) AS cost_out,
           ROUND(SUM(c.qty_end), 3) AS qty_end, ROUND(SUM(c.qty_end * c.unit_cost), 2) AS tot_cost_end
    FROM tmp_rmr_cards c
    GROUP BY c.prid, c.paid, c.product_code, c.product_name, c.group_name, c.unit, c.warehouse;
    SET v_cols = ',prid,product_code,product_name,group_name,unit,warehouse,qty_begin,tot_cost_begin,qty_in,cost_in,qty_out,cost_out,qty_end,tot_cost_end,';
  END IF;

  DELETE FROM tmp_rmr_result
  WHERE NOT CASE v_rests
              WHEN '1' THEN qty_end <> 0
              WHEN '2' THEN qty_end > 0
              WHEN '3' THEN qty_end < 0
              WHEN '4' THEN qty_end = 0 AND (qty_begin <> 0 OR qty_in <> 0 OR qty_out <> 0)
              ELSE qty_begin <> 0 OR qty_in <> 0 OR qty_out <> 0 OR qty_end <> 0
            END;

  SET v_order = IF(LOCATE(CONCAT(',', LOWER(TRIM(IFNULL(p_ord_col, ''))), ','), v_cols) > 0 AND TRIM(IFNULL(p_ord_col, '')) <> '',
                   CONCAT('`', LOWER(TRIM(p_ord_col)), '` ', IF(LOWER(TRIM(IFNULL(p_ord_dir, ''))) = 'desc', 'DESC', 'ASC'), ', '), '');
  SET @rmr_sql = CONCAT('SELECT ', TRIM(BOTH ',' FROM v_cols), ' FROM tmp_rmr_result ORDER BY ', v_order, 'product_code, warehouse');
  PREPARE stmt FROM @rmr_sql;
  EXECUTE stmt;
  DEALLOCATE PREPARE stmt;
  DROP TEMPORARY TABLE IF EXISTS tmp_rmr_result;
  DROP TEMPORARY TABLE IF EXISTS tmp_rmr_cards;
  DROP TEMPORARY TABLE IF EXISTS tmp_rmr_groups;
END //
DELIMITER ;
DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_residuals_movements_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_residuals_movements_report', '0', 'prid', 'Prekės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '0', 'product_code', 'Prekės kodas', 0, 1, '', 0, 1, 1, 1, 0),
  ('prc_residuals_movements_report', '0', 'product_name', 'Pavadinimas', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '0', 'group_name', 'Grupė', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '0', 'unit', 'Mato vnt.', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '0', 'warehouse', 'Sandėlis', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '0', 'qty_begin', 'Likutis pradžioje', 0, 6, '0.000', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'tot_cost_begin', 'Savikaina pradžioje', 0, 7, '0.00', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'qty_in', 'Gauta', 0, 8, '0.000', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'cost_in', 'Gautų savikaina', 0, 9, '0.00', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'qty_out', 'Išduota', 0, 10, '0.000', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'cost_out', 'Išduotų savikaina', 0, 11, '0.00', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'qty_end', 'Likutis pabaigoje', 0, 12, '0.000', 1, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '0', 'tot_cost_end', 'Savikaina pabaigoje', 0, 13, '0.00', 1, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'sckid', 'Kortelės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'inc_doc_date', 'Pajamavimo data', 0, 1, '#', 0, 1, 1, 1, 0),
  ('prc_residuals_movements_report', '1', 'inc_doc_no', 'Pajamavimo dok. Nr.', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'supplier', 'Tiekėjas', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'order_no', 'Užsakymo Nr.', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'customer', 'Užsakovas', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'product_code', 'Prekės kodas', 0, 6, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'product_name', 'Pavadinimas', 0, 7, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'group_name', 'Grupė', 0, 8, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'unit', 'Mato vnt.', 0, 9, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'warehouse', 'Sandėlis', 0, 10, '', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'unit_cost', 'Vnt. savikaina', 0, 11, '0.0000', 0, 1, 1, 0, 0),
  ('prc_residuals_movements_report', '1', 'qty_begin', 'Likutis pradžioje', 0, 12, '0.000', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'tot_cost_begin', 'Savikaina pradžioje', 0, 13, '0.00', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'qty_in', 'Gauta', 0, 14, '0.000', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'cost_in', 'Gautų savikaina', 0, 15, '0.00', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'qty_out', 'Išduota', 0, 16, '0.000', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'cost_out', 'Išduotų savikaina', 0, 17, '0.00', 0, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'qty_end', 'Likutis pabaigoje', 0, 18, '0.000', 1, 1, 1, 2, 0),
  ('prc_residuals_movements_report', '1', 'tot_cost_end', 'Savikaina pabaigoje', 0, 19, '0.00', 1, 1, 1, 2, 0);
