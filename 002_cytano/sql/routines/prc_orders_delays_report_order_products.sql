-- Lines of one order for the orders delays report: product, quantity, posted quantity, what is
-- left and the posting date.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_orders_delays_report_order_products //
CREATE PROCEDURE prc_orders_delays_report_order_products(IN p_uzid VARCHAR(20))
BEGIN
  SELECT t.tid,
         CAST(t.prid AS CHAR) AS product_code,
         IFNULL(z.pr_pavad, '') AS product_name,
         IFNULL(g.gvnt, '') AS unit,
         t.tkiek AS quantity,
         t.paj_kiek AS posted_quantity,
         GREATEST(t.tkiek - t.paj_kiek, 0) AS remaining_quantity,
         t.paj_dat AS post_date
  FROM turuz t
  LEFT JOIN goods_v g ON g.prid = t.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE t.uzid = TRIM(p_uzid) AND t.del_date IS NULL
  ORDER BY t.tid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_orders_delays_report_order_products';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
('prc_orders_delays_report_order_products', '0', 'tid', 'Eilutės ID', 1, 0, '0', 0, 1, 1, 0, 0),
('prc_orders_delays_report_order_products', '0', 'product_code', 'Prekės kodas', 0, 1, '', 0, 1, 1, 1, 0),
('prc_orders_delays_report_order_products', '0', 'product_name', 'Prekės pavadinimas', 0, 2, '', 0, 1, 1, 0, 0),
('prc_orders_delays_report_order_products', '0', 'unit', 'Mato vnt.', 0, 3, '', 0, 1, 1, 0, 0),
('prc_orders_delays_report_order_products', '0', 'quantity', 'Kiekis', 0, 4, '0.00', 0, 1, 1, 2, 0),
('prc_orders_delays_report_order_products', '0', 'posted_quantity', 'Užpajamuota', 0, 5, '0.00', 0, 1, 1, 2, 0),
('prc_orders_delays_report_order_products', '0', 'remaining_quantity', 'Liko pagaminti', 0, 6, '0.00', 0, 1, 1, 2, 0),
('prc_orders_delays_report_order_products', '0', 'post_date', 'Pajamavimo data', 0, 7, '#', 0, 1, 1, 0, 0);
