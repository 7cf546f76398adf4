-- Material consumption in the products of orders that were posted into the warehouse
-- (frmMaterConsumptInOrdersProductsRep, the 31 columns of dsProductMaterials): every receipt line
-- (scn.scntip 'P', not deleted) whose stock card is kept for an order (sck.uzid), matched to the
-- order's line of that product (turuz), with one row per detail of the product's bill of materials
-- (gam_detales; a product without one shows once with empty material columns).
-- Arguments: posting date range ('yyyy-MM-dd', scn.scnopdat else scndat) and its flag '1'/'0';
-- order date range (uz.uzdat) and its flag; product filter p_from_begin / p_exact / name / code
-- (from the start, whole text, else fragment); posting document number and order number
-- fragments; warehouse (scn.paid), customer (uz.adrid_g), currency (scn.valid), -1 = all; order
-- kinds as uz.uzpoz letters joined by p_delim ('' = none).
-- Costs: material_cost is the material's unit cost (goods_v.gsavik); per detail = consumption ×
-- cost; per product = details × per detail; sum = posted amount × per product.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_mater_consumpt_posted_orders_products_wares //
CREATE PROCEDURE prc_mater_consumpt_posted_orders_products_wares(
  IN p_post_date_from VARCHAR(30), IN p_post_date_to VARCHAR(30), IN p_by_post_dates VARCHAR(5),
  IN p_order_date_from VARCHAR(30), IN p_order_date_to VARCHAR(30), IN p_by_order_dates VARCHAR(5),
  IN p_from_begin VARCHAR(5), IN p_exact VARCHAR(5), IN p_product_name VARCHAR(255), IN p_product_code VARCHAR(100),
  IN p_post_doc_no VARCHAR(100), IN p_order_doc_no VARCHAR(100),
  IN p_warehouse_id VARCHAR(20), IN p_customer_id VARCHAR(20), IN p_currency_id VARCHAR(20),
  IN p_order_types TEXT, IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_code VARCHAR(100) DEFAULT TRIM(IFNULL(p_product_code, ''));
  DECLARE v_name VARCHAR(255) DEFAULT TRIM(IFNULL(p_product_name, ''));
  DECLARE v_types TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_order_types, '')), ' ', ''), IFNULL(NULLIF(p_delim, ''), ','), ',');

  SELECT CAST(d.scdid AS CHAR) AS scd_scdid, CAST(t.tid AS CHAR) AS turuz_tid, CAST(u.uzid AS CHAR) AS turuz_uzid,
         CAST(n.scnid AS CHAR) AS scn_scnid,
         IFNULL(NULLIF(g.g_kodas, ''), CAST(k.prid AS CHAR)) AS ware_code, IFNULL(z.pr_pavad, '') AS ware_name,
         d.scdkiek AS post_amount, IFNULL(g.gvnt, '') AS good_unit,
         IFNULL(n.scnnr, '') AS post_num, IFNULL(DATE_FORMAT(IFNULL(n.scnopdat, n.scndat), '%Y-%m-%d'), '') AS post_date,
         IFNULL(v.valkod, '') AS post_curr_code, IFNULL(s.pavad, '') AS post_warehouse,
         fnc_get_order_number(u.uzid, u.uznum, u.uzid) AS ord_num, IFNULL(DATE_FORMAT(u.uzdat, '%Y-%m-%d'), '') AS ord_date,
         IFNULL(c.username, IFNULL(r.adrorg, '')) AS ord_customer,
         CAST(IFNULL(n.paid, '') AS CHAR) AS scn_paid, CAST(IFNULL(u.adrid_g, '') AS CHAR) AS uzsakovai_adrid,
         CAST(IFNULL(n.valid, '') AS CHAR) AS scn_valid, CAST(k.prid AS CHAR) AS goods_v_prid, CAST(k.sckid AS CHAR) AS sck_sckid,
         IFNULL(zm.pr_pavad, '') AS material_name,
         IFNULL(NULLIF(gm.g_kodas, ''), IFNULL(CAST(b.prid_m AS CHAR), '')) AS material_code,
         IFNULL(b.detale, '') AS detail_name, IFNULL(gm.gvnt, '') AS unit_name,
         IFNULL(gm.gsavik, 0) AS material_cost,
         IFNULL(b.det_kiekis, 0) AS details_count_in_product,
         IFNULL(b.sanaudos, 0) AS material_consumption_in_detail,
         ROUND(IFNULL(b.sanaudos * gm.gsavik, 0), 4) AS material_cost_for_detail,
         IFNULL(b.det_kiekis * b.sanaudos, 0) AS material_consumption_in_product,
         ROUND(IFNULL(b.det_kiekis * b.sanaudos * gm.gsavik, 0), 4) AS material_cost_for_product,
         ROUND(IFNULL(d.scdkiek * b.det_kiekis * b.sanaudos * gm.gsavik, 0), 2) AS material_cost_sum_for_product
  FROM scn n
  JOIN scd d ON d.scnid = n.scnid
  JOIN sck k ON k.sckid = d.sckid AND k.uzid IS NOT NULL
  JOIN uz u ON u.uzid = k.uzid AND u.del_date IS NULL
  JOIN turuz t ON t.tid = (SELECT MIN(t2.tid) FROM turuz t2 WHERE t2.uzid = k.uzid AND t2.prid = k.prid AND t2.del_date IS NULL)
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  LEFT JOIN val v ON v.valid = n.valid
  LEFT JOIN sandeliai s ON s.paid = n.paid
  LEFT JOIN uzsakovai c ON c.adrid = u.adrid_g
  LEFT JOIN refadr r ON r.adrid = u.adrid_g
  LEFT JOIN gam_detales b ON b.prid = k.prid
  LEFT JOIN goods_v gm ON gm.prid = b.prid_m
  LEFT JOIN pr_zodynas zm ON zm.pr_id = gm.pr_id
  WHERE n.scntip = 'P' AND n.del_date IS NULL
    AND (IFNULL(p_by_post_dates, '0') <> '1'
         OR IFNULL(n.scnopdat, n.scndat) BETWEEN fnc_parse_date(p_post_date_from) AND fnc_parse_date(p_post_date_to))
    AND (IFNULL(p_by_order_dates, '0') <> '1'
         OR DATE(u.uzdat) BETWEEN fnc_parse_date(p_order_date_from) AND fnc_parse_date(p_order_date_to))
    AND (IFNULL(TRIM(p_post_doc_no), '') = '' OR n.scnnr LIKE CONCAT('%', TRIM(p_post_doc_no), '%'))
    AND (IFNULL(TRIM(p_order_doc_no), '') = '' OR IFNULL(u.uznum, '') LIKE CONCAT('%', TRIM(p_order_doc_no), '%')
         OR CAST(u.uzid AS CHAR) = TRIM(p_order_doc_no))
    AND (IFNULL(TRIM(p_warehouse_id), '') IN ('', '-1') OR n.paid = TRIM(p_warehouse_id))
    AND (IFNULL(TRIM(p_customer_id), '') IN ('', '-1') OR u.adrid_g = TRIM(p_customer_id))
    AND (IFNULL(TRIM(p_currency_id), '') IN ('', '-1') OR n.valid = TRIM(p_currency_id))
    AND FIND_IN_SET(u.uzpoz, v_types) > 0
    AND (v_code = ''
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND (IFNULL(g.g_kodas, '') = v_code OR CAST(k.prid AS CHAR) = v_code))
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT(v_code, '%') OR CAST(k.prid AS CHAR) LIKE CONCAT(v_code, '%')))
         OR (IFNULL(p_from_begin, '1') <> '1' AND (IFNULL(g.g_kodas, '') LIKE CONCAT('%', v_code, '%') OR CAST(k.prid AS CHAR) LIKE CONCAT('%', v_code, '%'))))
    AND (v_name = ''
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') = '1' AND IFNULL(z.pr_pavad, '') = v_name)
         OR (IFNULL(p_from_begin, '1') = '1' AND IFNULL(p_exact, '0') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT(v_name, '%'))
         OR (IFNULL(p_from_begin, '1') <> '1' AND IFNULL(z.pr_pavad, '') LIKE CONCAT('%', v_name, '%')))
  ORDER BY IFNULL(n.scnopdat, n.scndat), n.scnid, d.scdid, b.id;
END //
DELIMITER ;
