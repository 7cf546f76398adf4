-- Production profitability (frmProductionProfitabilityReport): the goods received from suppliers
-- (warehouse documents scn.scntip 'P', not deleted) summed per product, warehouse and supplier,
-- against their catalogue price. Filters: product code / name (p_from_begin '1' from the start,
-- p_exact '1' whole text, else any fragment), supplier document date (scn.scndat) when
-- p_document_date_from is given, posting date (scn.scnopdat, else scndat) when p_key_date_from is
-- given, warehouse and supplier (-1 = all), catalogue groups p_group_id_list (ids joined by
-- p_delim; '' = all products). Catalogue price p_catalog_price_id: 1 cost, 2 price, 3-5 dealer
-- prices 1-3, 6 web price (goods_v, with VAT).
-- → prid (hidden), ware_code, ware_name, unit, Sandelis, Adresatas, quantity, cost_sum (received
-- value), unit_cost, catalog_price, catalog_sum (quantity × price), catalog_sum_wo_vat, profit
-- (catalog_sum_wo_vat − cost_sum), profitability (% of cost), then one dynamic column per chosen
-- group "grp_<pgs_id>": the row's profit when its product is in that group (or below it), else 0.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_report_of_production_profitability //
CREATE PROCEDURE prc_report_of_production_profitability(
  IN p_from_begin VARCHAR(5), IN p_exact VARCHAR(5), IN p_code VARCHAR(100), IN p_name VARCHAR(255),
  IN p_document_date_from VARCHAR(30), IN p_document_date_to VARCHAR(30),
  IN p_key_date_from VARCHAR(30), IN p_key_date_to VARCHAR(30),
  IN p_catalog_price_id VARCHAR(5), IN p_warehouse_id VARCHAR(20), IN p_provider_id VARCHAR(20),
  IN p_group_id_list TEXT, IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_code VARCHAR(100) DEFAULT TRIM(IFNULL(p_code, ''));
  DECLARE v_name VARCHAR(255) DEFAULT TRIM(IFNULL(p_name, ''));
  DECLARE v_groups TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_group_id_list, '')), ' ', ''), IFNULL(NULLIF(p_delim, ''), '.'), ',');
  DECLARE v_cols TEXT DEFAULT '';

  SET SESSION group_concat_max_len = 1000000;

  DROP TEMPORARY TABLE IF EXISTS tmp_prof_groups;
  CREATE TEMPORARY TABLE tmp_prof_groups (pgs_id INT PRIMARY KEY, pavad VARCHAR(255), eil INT);
  INSERT INTO tmp_prof_groups (pgs_id, pavad, eil)
  SELECT pgs_id, pavad, ROW_NUMBER() OVER (ORDER BY eil_nr, pavad, pgs_id)
  FROM pg_seima WHERE v_groups <> '' AND FIND_IN_SET(pgs_id, v_groups) > 0;

  DROP TEMPORARY TABLE IF EXISTS tmp_prof;
  CREATE TEMPORARY TABLE tmp_prof (prid INT, paid INT, adrid INT, ware_code VARCHAR(100), ware_name VARCHAR(255), unit VARCHAR(20),
    Sandelis VARCHAR(200), Adresatas VARCHAR(255), quantity DECIMAL(18,4), cost_sum DECIMAL(18,2), catalog_price DECIMAL(18,4),
    vat DECIMAL(7,2), g1 INT, g2 INT, g3 INT, g4 INT);
  INSERT INTO tmp_prof
  SELECT k.prid, n.paid, n.adrid, IFNULL(NULLIF(g.g_kodas, ''), CAST(k.prid AS CHAR)), IFNULL(z.pr_pavad, ''), IFNULL(g.gvnt, ''),
         IFNULL(s.pavad, ''), IFNULL(r.adrorg, ''), SUM(d.scdkiek), ROUND(SUM(d.sckcen) / 10000, 2),
         CASE TRIM(IFNULL(p_catalog_price_id, '2'))
           WHEN '1' THEN IFNULL(g.gsavik, 0) WHEN '3' THEN IFNULL(g.gkaina_d1, 0) WHEN '4' THEN IFNULL(g.gkaina_d2, 0)
           WHEN '5' THEN IFNULL(g.gkaina_d3, 0) WHEN '6' THEN IFNULL(g.gkaina_int, 0) ELSE IFNULL(g.gkaina, 0) END,
         MAX(d.scdpvm), a1.pgs_id, a2.pgs_id, a3.pgs_id, a4.pgs_id
  FROM scn n
  JOIN scd d ON d.scnid = n.scnid
  JOIN sck k ON k.sckid = d.sckid
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  LEFT JOIN sandeliai s ON s.paid = n.paid
  LEFT JOIN refadr r ON r.adrid = n.adrid
  LEFT JOIN pg_seima a1 ON a1.pgs_id = g.pgs_id
  LEFT JOIN pg_seima a2 ON a2.pgs_id = a1.parent_id
  LEFT JOIN pg_seima a3 ON a3.pgs_id = a2.parent_id
  LEFT JOIN pg_seima a4 ON a4.pgs_id = a3.parent_id
  WHERE n.scntip = 'P' AND n.del_date IS NULL
    AND (IFNULL(TRIM(p_document_date_from), '') = '' OR n.scndat BETWEEN fnc_parse_date(p_document_date_from) AND IFNULL(fnc_parse_date(p_document_date_to), '9999-12-31'))
    AND (IFNULL(TRIM(p_key_date_from), '') = '' OR IFNULL(n.scnopdat, n.scndat) BETWEEN fnc_parse_date(p_key_date_from) AND IFNULL(fnc_parse_date(p_key_date_to), '9999-12-31'))
    AND (IFNULL(TRIM(p_warehouse_id), '') IN ('', '-1') OR n.paid = TRIM(p_warehouse_id))
    AND (IFNULL(TRIM(p_provider_id), '') IN ('', '-1') OR n.adrid = TRIM(p_provider_id))
    AND (v_groups = '' OR FIND_IN_SET(a1.pgs_id, v_groups) > 0 OR FIND_IN_SET(a2.pgs_id, v_groups) > 0
         OR FIND_IN_SET(a3.pgs_id, v_groups) > 0 OR FIND_IN_SET(a4.pgs_id, v_groups) > 0)
    AND (v_code = ''
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND (IFNULL(g.g_kodas, '') = v_code OR CAST(k.prid AS CHAR) = v_code))
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT(v_code, '%') OR CAST(k.prid AS CHAR) LIKE CONCAT(v_code, '%')))
         OR (IFNULL(p_from_begin, '1') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT('%', v_code, '%') OR CAST(k.prid AS CHAR) LIKE CONCAT('%', v_code, '%'))))
    AND (v_name = ''
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND IFNULL(z.pr_pavad, '') = v_name)
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT(v_name, '%'))
         OR (IFNULL(p_from_begin, '1') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT('%', v_name, '%')))
  GROUP BY k.prid, n.paid, n.adrid, g.g_kodas, z.pr_pavad, g.gvnt, s.pavad, r.adrorg, a1.pgs_id, a2.pgs_id, a3.pgs_id, a4.pgs_id,
           g.gsavik, g.gkaina, g.gkaina_d1, g.gkaina_d2, g.gkaina_d3, g.gkaina_int;

  DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_report_of_production_profitability';
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
    ('prc_report_of_production_profitability', '0', 'prid', 'Prekės id', 1, 0, '0', 0, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'ware_code', 'Kodas', 0, 1, '', 0, 1, 1, 1, 0),
    ('prc_report_of_production_profitability', '0', 'ware_name', 'Pavadinimas', 0, 2, '', 1, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'unit', 'Mato vnt.', 0, 3, '', 0, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'Sandelis', 'Sandėlis', 0, 4, '', 0, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'Adresatas', 'Adresatas', 0, 5, '', 0, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'quantity', 'Kiekis', 0, 6, '0.00', 0, 1, 1, 2, 0),
    ('prc_report_of_production_profitability', '0', 'cost_sum', 'Savikaina', 0, 7, '0.00', 0, 1, 1, 2, 0),
    ('prc_report_of_production_profitability', '0', 'unit_cost', 'Vieneto savikaina', 0, 8, '0.00', 0, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'catalog_price', 'Katalogo kaina su PVM', 0, 9, '0.00', 0, 1, 1, 0, 0),
    ('prc_report_of_production_profitability', '0', 'catalog_sum', 'Vertė su PVM', 0, 10, '0.00', 0, 1, 1, 2, 0),
    ('prc_report_of_production_profitability', '0', 'catalog_sum_wo_vat', 'Vertė be PVM', 0, 11, '0.00', 0, 1, 1, 2, 0),
    ('prc_report_of_production_profitability', '0', 'profit', 'Pelnas', 0, 12, '0.00', 1, 1, 1, 2, 0),
    ('prc_report_of_production_profitability', '0', 'profitability', 'Pelningumas, %', 0, 13, '0.00', 0, 1, 1, 0, 0);
  INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col)
  SELECT 'prc_report_of_production_profitability', '0', CONCAT('grp_', pgs_id), pavad, 0, 13 + eil, '0.00', 0, 1, 1, 2, 1
  FROM tmp_prof_groups ORDER BY eil;

  SELECT IFNULL(GROUP_CONCAT(CONCAT(', ROUND(CASE WHEN ', pgs_id, ' IN (IFNULL(x.g1, 0), IFNULL(x.g2, 0), IFNULL(x.g3, 0), IFNULL(x.g4, 0)) THEN x.profit ELSE 0 END, 2) AS `grp_', pgs_id, '`')
                             ORDER BY eil SEPARATOR ''), '')
  INTO v_cols FROM tmp_prof_groups;

  SET @prc_report_of_production_profitability_sql = CONCAT(
    'SELECT x.prid, x.ware_code, x.ware_name, x.unit, x.Sandelis, x.Adresatas, x.quantity, x.cost_sum, x.unit_cost, ',
    'x.catalog_price, x.catalog_sum, x.catalog_sum_wo_vat, x.profit, x.profitability', v_cols,
    ' FROM (SELECT p.*, ROUND(IF(p.quantity <> 0, p.cost_sum / p.quantity, 0), 2) AS unit_cost,',
    ' ROUND(p.quantity * p.catalog_price, 2) AS catalog_sum,',
    ' ROUND(p.quantity * p.catalog_price / (1 + IFNULL(p.vat, 0) / 100), 2) AS catalog_sum_wo_vat,',
    ' ROUND(p.quantity * p.catalog_price / (1 + IFNULL(p.vat, 0) / 100) - p.cost_sum, 2) AS profit,',
    ' ROUND(IF(p.cost_sum <> 0, (p.quantity * p.catalog_price / (1 + IFNULL(p.vat, 0) / 100) - p.cost_sum) * 100 / p.cost_sum, 0), 2) AS profitability',
    ' FROM tmp_prof p) x ORDER BY x.ware_name, x.ware_code, x.Sandelis, x.Adresatas');
  PREPARE stmt FROM @prc_report_of_production_profitability_sql;
  EXECUTE stmt;
  DEALLOCATE PREPARE stmt;
  DROP TEMPORARY TABLE IF EXISTS tmp_prof;
  DROP TEMPORARY TABLE IF EXISTS tmp_prof_groups;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_report_of_production_profitability';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_report_of_production_profitability', '0', 'prid', 'Prekės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'ware_code', 'Kodas', 0, 1, '', 0, 1, 1, 1, 0),
  ('prc_report_of_production_profitability', '0', 'ware_name', 'Pavadinimas', 0, 2, '', 1, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'unit', 'Mato vnt.', 0, 3, '', 0, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'Sandelis', 'Sandėlis', 0, 4, '', 0, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'Adresatas', 'Adresatas', 0, 5, '', 0, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'quantity', 'Kiekis', 0, 6, '0.00', 0, 1, 1, 2, 0),
  ('prc_report_of_production_profitability', '0', 'cost_sum', 'Savikaina', 0, 7, '0.00', 0, 1, 1, 2, 0),
  ('prc_report_of_production_profitability', '0', 'unit_cost', 'Vieneto savikaina', 0, 8, '0.00', 0, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'catalog_price', 'Katalogo kaina su PVM', 0, 9, '0.00', 0, 1, 1, 0, 0),
  ('prc_report_of_production_profitability', '0', 'catalog_sum', 'Vertė su PVM', 0, 10, '0.00', 0, 1, 1, 2, 0),
  ('prc_report_of_production_profitability', '0', 'catalog_sum_wo_vat', 'Vertė be PVM', 0, 11, '0.00', 0, 1, 1, 2, 0),
  ('prc_report_of_production_profitability', '0', 'profit', 'Pelnas', 0, 12, '0.00', 1, 1, 1, 2, 0),
  ('prc_report_of_production_profitability', '0', 'profitability', 'Pelningumas, %', 0, 13, '0.00', 0, 1, 1, 0, 0);
