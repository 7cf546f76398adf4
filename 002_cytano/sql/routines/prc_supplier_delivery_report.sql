-- Supplier delivery report (frmSupplierDeliveryReport): lines of orders to suppliers (uz.uzpoz = 'T')
-- with what was received. Dates come as 'yyyy/MM/dd' or 'yyyy-MM-dd' text; the order date range
-- applies when p_filter_by_order_dates = '1', the posting (income) date range of the line when
-- p_filter_by_income_dates = '1'; p_supplier_id -1 = all suppliers. delay_days: days the received
-- (or, while not fully received, today's) date is past the order's term. Quantities come with two
-- decimals, as the field list's format "0.00" shows them (the grid shows the values as they come).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_supplier_delivery_report //
CREATE PROCEDURE prc_supplier_delivery_report(
  IN p_order_date_from VARCHAR(20), IN p_order_date_to VARCHAR(20), IN p_filter_by_order_dates VARCHAR(5),
  IN p_income_date_from VARCHAR(20), IN p_income_date_to VARCHAR(20), IN p_filter_by_income_dates VARCHAR(5),
  IN p_supplier_id VARCHAR(20))
BEGIN
  DECLARE v_order_from DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_order_date_from), '/', '-'), '.', '-'));
  DECLARE v_order_to DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_order_date_to), '/', '-'), '.', '-'));
  DECLARE v_income_from DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_income_date_from), '/', '-'), '.', '-'));
  DECLARE v_income_to DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_income_date_to), '/', '-'), '.', '-'));

  SELECT uz.uzid,
         fnc_get_order_number(uz.uzid, uz.uznum, uz.uzid) AS order_number,
         DATE(uz.uzdat) AS order_date,
         IFNULL(r.adrorg, '') AS supplier,
         CAST(t.prid AS CHAR) AS product_code,
         IFNULL(z.pr_pavad, '') AS product_name,
         IFNULL(g.gvnt, '') AS unit,
         CAST(t.tkiek AS DECIMAL(15,2)) AS ordered_quantity,
         uz.terminas AS term,
         CAST(t.paj_kiek AS DECIMAL(15,2)) AS received_quantity,
         t.paj_dat AS income_date,
         CAST(GREATEST(t.tkiek - t.paj_kiek, 0) AS DECIMAL(15,2)) AS remaining_quantity,
         IF(uz.terminas IS NULL, 0,
            GREATEST(DATEDIFF(IF(t.paj_kiek >= t.tkiek AND t.paj_dat IS NOT NULL, t.paj_dat, CURDATE()), uz.terminas), 0)) AS delay_days
  FROM uz
  JOIN turuz t ON t.uzid = uz.uzid AND t.del_date IS NULL
  LEFT JOIN refadr r ON r.adrid = uz.adrid_g
  LEFT JOIN goods_v g ON g.prid = t.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE uz.uzpoz = 'T' AND uz.del_date IS NULL
    AND (IFNULL(TRIM(p_filter_by_order_dates), '') <> '1' OR DATE(uz.uzdat) BETWEEN v_order_from AND v_order_to)
    AND (IFNULL(TRIM(p_filter_by_income_dates), '') <> '1' OR t.paj_dat BETWEEN v_income_from AND v_income_to)
    AND (IFNULL(TRIM(p_supplier_id), '') IN ('', '-1', '0') OR uz.adrid_g = TRIM(p_supplier_id))
  ORDER BY uz.uzdat, uz.uzid, t.tid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_supplier_delivery_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
('prc_supplier_delivery_report', '0', 'uzid', 'Užsakymo ID', 1, 0, '0', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'order_number', 'Užsakymo Nr.', 0, 1, '', 0, 1, 1, 1, 0),
('prc_supplier_delivery_report', '0', 'order_date', 'Užsakymo data', 0, 2, '#', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'supplier', 'Tiekėjas', 0, 3, '', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'product_code', 'Prekės kodas', 0, 4, '', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'product_name', 'Prekės pavadinimas', 0, 5, '', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'unit', 'Mato vnt.', 0, 6, '', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'ordered_quantity', 'Užsakytas kiekis', 0, 7, '0.00', 0, 1, 1, 2, 0),
('prc_supplier_delivery_report', '0', 'term', 'Pristatymo terminas', 0, 8, '#', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'received_quantity', 'Gautas kiekis', 0, 9, '0.00', 0, 1, 1, 2, 0),
('prc_supplier_delivery_report', '0', 'income_date', 'Pajamavimo data', 0, 10, '#', 0, 1, 1, 0, 0),
('prc_supplier_delivery_report', '0', 'remaining_quantity', 'Negautas kiekis', 0, 11, '0.00', 0, 1, 1, 2, 0),
('prc_supplier_delivery_report', '0', 'delay_days', 'Vėlavimas, d.', 0, 12, '0', 1, 1, 1, 0, 0);
