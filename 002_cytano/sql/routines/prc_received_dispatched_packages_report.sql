-- Packaging weight received and dispatched per product (frmPackagesReport): lines of documents
-- dated p_date_from..p_date_to (document date, not deleted); received = receipts and returns from
-- buyers (scn.scntip 'P', 'GP'), dispatched = sales and returns to suppliers ('S', 'GT'). The
-- packaging weight of a line = quantity * (goods_v.bruto - neto), split by the partner's country:
-- Lithuania (lt_*, also a partner without a country), other European Union countries (eu_*,
-- salis.unions = 'eu') and the rest (other_*). p_show_zero_weight '1': products with zero packaging
-- weight are shown too. Column 0 is the product id (read by name), 1 the product, 2-3 describe the
-- package, 4-7 received, 8-11 dispatched (the form draws group captions over them).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_received_dispatched_packages_report //
CREATE PROCEDURE prc_received_dispatched_packages_report(IN p_date_from VARCHAR(30), IN p_date_to VARCHAR(30), IN p_show_zero_weight VARCHAR(5))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_date_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_date_to);
  SELECT x.prid, CONCAT_WS(' ', x.product_code, NULLIF(x.product_name, '')) AS product, x.pakavimas, x.package_weight,
         ROUND(SUM(IF(x.dir = 'R' AND x.area = 0, x.w, 0)), 3) AS lt_received,
         ROUND(SUM(IF(x.dir = 'R' AND x.area = 1, x.w, 0)), 3) AS eu_received,
         ROUND(SUM(IF(x.dir = 'R' AND x.area = 2, x.w, 0)), 3) AS other_received,
         ROUND(SUM(IF(x.dir = 'R', x.w, 0)), 3) AS total_received,
         ROUND(SUM(IF(x.dir = 'D' AND x.area = 0, x.w, 0)), 3) AS lt_dispatched,
         ROUND(SUM(IF(x.dir = 'D' AND x.area = 1, x.w, 0)), 3) AS eu_dispatched,
         ROUND(SUM(IF(x.dir = 'D' AND x.area = 2, x.w, 0)), 3) AS other_dispatched,
         ROUND(SUM(IF(x.dir = 'D', x.w, 0)), 3) AS total_dispatched
  FROM (
    SELECT g.prid,
           IFNULL(NULLIF(TRIM(g.g_kodas), ''), CAST(g.prid AS CHAR)) AS product_code,
           IFNULL(z.pr_pavad, '') AS product_name,
           IFNULL(g.pakavimas, '') AS pakavimas,
           ROUND(GREATEST(IFNULL(g.bruto, 0) - IFNULL(g.neto, 0), 0), 4) AS package_weight,
           IF(n.scntip IN ('P', 'GP'), 'R', 'D') AS dir,
           CASE WHEN UPPER(TRIM(IFNULL(r.sal_kodas, ''))) IN ('', 'LT') THEN 0
                WHEN LOWER(TRIM(IFNULL(s.unions, ''))) = 'eu' THEN 1
                ELSE 2 END AS area,
           d.scdkiek * GREATEST(IFNULL(g.bruto, 0) - IFNULL(g.neto, 0), 0) AS w
    FROM scd d
    JOIN scn n ON n.scnid = d.scnid
    JOIN sck k ON k.sckid = d.sckid
    JOIN goods_v g ON g.prid = k.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
    LEFT JOIN refadr r ON r.adrid = n.adrid
    LEFT JOIN salis s ON s.sal_kodas = r.sal_kodas
    WHERE n.del_date IS NULL AND n.scntip IN ('P', 'GP', 'S', 'GT')
      AND (v_from IS NULL OR n.scndat >= v_from)
      AND (v_to IS NULL OR n.scndat <= v_to)
  ) x
  GROUP BY x.prid, x.product_code, x.product_name, x.pakavimas, x.package_weight
  HAVING TRIM(IFNULL(p_show_zero_weight, '')) = '1' OR SUM(x.w) <> 0
  ORDER BY x.product_code, x.prid;
END //
DELIMITER ;
DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_received_dispatched_packages_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
  ('prc_received_dispatched_packages_report', '0', 'prid', 'Prekės id', 1, 0, '0', 0, 1, 1, 0, 0),
  ('prc_received_dispatched_packages_report', '0', 'product', 'Prekė', 0, 1, '', 0, 1, 1, 1, 0),
  ('prc_received_dispatched_packages_report', '0', 'pakavimas', 'Pakuotė', 0, 2, '', 0, 1, 1, 0, 0),
  ('prc_received_dispatched_packages_report', '0', 'package_weight', 'Vieneto pakuotės svoris, kg', 0, 3, '0.0000', 0, 1, 1, 0, 0),
  ('prc_received_dispatched_packages_report', '0', 'lt_received', 'Lietuvos', 0, 4, '0.000', 0, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'eu_received', 'ES šalių', 0, 5, '0.000', 0, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'other_received', 'Kitų šalių', 0, 6, '0.000', 0, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'total_received', 'Iš viso', 0, 7, '0.000', 1, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'lt_dispatched', 'Lietuvą', 0, 8, '0.000', 0, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'eu_dispatched', 'ES šalis', 0, 9, '0.000', 0, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'other_dispatched', 'Kitas šalis', 0, 10, '0.000', 0, 1, 1, 2, 0),
  ('prc_received_dispatched_packages_report', '0', 'total_dispatched', 'Iš viso', 0, 11, '0.000', 1, 1, 1, 2, 0);
