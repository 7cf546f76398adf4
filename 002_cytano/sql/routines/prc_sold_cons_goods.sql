-- The goods of the consignor e-mails prc_posts_sold_cons_goods lists for the same filters
-- (frmConsignation1, detail grid; post_id = the mail's id). p_show_supplier_code '1': the product
-- code shown is the supplier's code (add_code) where there is one.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_sold_cons_goods //
CREATE PROCEDURE prc_sold_cons_goods(IN p_show_supplier_code VARCHAR(5), IN p_by_date VARCHAR(5), IN p_date_from VARCHAR(30),
  IN p_date_to VARCHAR(30), IN p_consignor VARCHAR(20), IN p_warehouse VARCHAR(20), IN p_sent_date_time VARCHAR(40))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_date_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_date_to);
  DECLARE v_sent DATETIME DEFAULT fnc_parse_datetime(p_sent_date_time);
  SELECT t.id, t.post_id,
         IF(TRIM(IFNULL(p_show_supplier_code, '')) = '1' AND TRIM(t.add_code) <> '', t.add_code, t.product_code) AS product_code,
         t.add_code, t.product_title, t.unit, t.sold_quantity, t.cost, t.cost_sum, t.sold_date, t.get_document_number
  FROM tbl_sold_cons_goods t
  JOIN tbl_posts_sold_cons_goods p ON p.id = t.post_id
  WHERE (IFNULL(TRIM(p_by_date), '') <> '1'
         OR ((v_from IS NULL OR DATE(p.sent_date_time) >= v_from) AND (v_to IS NULL OR DATE(p.sent_date_time) <= v_to)))
    AND (IFNULL(TRIM(p_consignor), '') IN ('', '-1', '0') OR p.consignor_adrid = TRIM(p_consignor))
    AND (IFNULL(TRIM(p_warehouse), '') IN ('', '-1', '0') OR p.warehouse_paid = TRIM(p_warehouse))
    AND (IFNULL(TRIM(p_sent_date_time), '') = '' OR p.sent_date_time = v_sent)
  ORDER BY t.post_id, t.id;
END //
DELIMITER ;
