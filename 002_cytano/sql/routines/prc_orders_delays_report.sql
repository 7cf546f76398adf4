-- Orders delays report (frmOrdersDelaysReport): customer orders (uz.uzpoz 'U' or 'W', active, not
-- deleted). An order is posted when every line's posted quantity reaches its quantity; its posting
-- date is then the last line's posting date. Delays are counted to the posting date, or to today
-- while not posted, from the primary term (uz.terminas) and the production term
-- (uz.gam_terminas). Dates come as 'yyyy/MM/dd' or 'yyyy-MM-dd' text; a range applies when its
-- flag is '1'. p_filter_by_late: 0 all, 1 late from the primary term, 2 late from the production
-- term, 3 not late. p_darid (responsible person) and p_warehouse_id (workshop) -1 = all.
-- Color: the row colour (delayed / not delayed with a primary term / not delayed with only a
-- production term / white); quantity_minus / quantity_plus: delayed / not delayed orders shown;
-- the three *Color columns carry the legend colours.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_orders_delays_report //
CREATE PROCEDURE prc_orders_delays_report(
  IN p_post_date_from VARCHAR(20), IN p_post_date_to VARCHAR(20), IN p_filter_by_post_dates VARCHAR(5),
  IN p_order_date_from VARCHAR(20), IN p_order_date_to VARCHAR(20), IN p_filter_by_order_dates VARCHAR(5),
  IN p_filter_by_late VARCHAR(5), IN p_darid VARCHAR(20), IN p_warehouse_id VARCHAR(20))
BEGIN
  DECLARE c_delayed VARCHAR(10) DEFAULT '#FF9999';
  DECLARE c_primary VARCHAR(10) DEFAULT '#99FF99';
  DECLARE c_production VARCHAR(10) DEFAULT '#FFFF99';
  DECLARE c_none VARCHAR(10) DEFAULT '#FFFFFF';
  DECLARE v_post_from DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_post_date_from), '/', '-'), '.', '-'));
  DECLARE v_post_to DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_post_date_to), '/', '-'), '.', '-'));
  DECLARE v_order_from DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_order_date_from), '/', '-'), '.', '-'));
  DECLARE v_order_to DATE DEFAULT DATE(REPLACE(REPLACE(TRIM(p_order_date_to), '/', '-'), '.', '-'));
  DECLARE v_late VARCHAR(5) DEFAULT IFNULL(TRIM(p_filter_by_late), '0');

  SELECT o.uzid, o.order_number, o.order_date, o.customer, o.executive_person, o.manufactory,
         o.primary_term, o.production_term, o.post_date,
         o.delay_primary, o.delay_production,
         CASE WHEN o.delay_primary > 0 OR o.delay_production > 0 THEN c_delayed
              WHEN o.primary_term IS NOT NULL THEN c_primary
              WHEN o.production_term IS NOT NULL THEN c_production
              ELSE c_none END AS Color,
         SUM(IF(o.delay_primary > 0 OR o.delay_production > 0, 1, 0)) OVER () AS quantity_minus,
         SUM(IF(o.delay_primary > 0 OR o.delay_production > 0, 0, 1)) OVER () AS quantity_plus,
         c_delayed AS DelayedColor,
         c_primary AS NotDelayedHasPrimaryTermColor,
         c_production AS NotDelayedHasProductionTermColor
  FROM (
    SELECT b.*,
           IF(b.primary_term IS NULL, 0, GREATEST(DATEDIFF(IFNULL(b.post_date, CURDATE()), b.primary_term), 0)) AS delay_primary,
           IF(b.production_term IS NULL, 0, GREATEST(DATEDIFF(IFNULL(b.post_date, CURDATE()), b.production_term), 0)) AS delay_production
    FROM (
      SELECT uz.uzid,
             fnc_get_order_number(uz.uzid, uz.uznum, uz.uzid) AS order_number,
             DATE(uz.uzdat) AS order_date,
             IFNULL(u.username, IFNULL(r.adrorg, '')) AS customer,
             TRIM(CONCAT(IFNULL(d.d_pav, ''), ' ', IFNULL(d.d_var, ''))) AS executive_person,
             IFNULL(s.pavad, '') AS manufactory,
             uz.terminas AS primary_term,
             uz.gam_terminas AS production_term,
             (SELECT IF(COUNT(*) > 0 AND SUM(t.paj_kiek < t.tkiek OR t.paj_dat IS NULL) = 0, MAX(t.paj_dat), NULL)
                FROM turuz t WHERE t.uzid = uz.uzid AND t.del_date IS NULL) AS post_date,
             uz.uzdat
      FROM uz
      LEFT JOIN uzsakovai u ON u.adrid = uz.adrid_g
      LEFT JOIN refadr r ON r.adrid = uz.adrid_g
      LEFT JOIN dar d ON d.darid = uz.darid
      LEFT JOIN sandeliai s ON s.paid = uz.paid
      WHERE uz.uzpoz IN ('U', 'W') AND uz.akt = 1 AND uz.del_date IS NULL
        AND (IFNULL(TRIM(p_filter_by_order_dates), '') <> '1' OR DATE(uz.uzdat) BETWEEN v_order_from AND v_order_to)
        AND (IFNULL(TRIM(p_darid), '') IN ('', '-1', '0') OR uz.darid = TRIM(p_darid))
        AND (IFNULL(TRIM(p_warehouse_id), '') IN ('', '-1', '0') OR uz.paid = TRIM(p_warehouse_id))
    ) b
    WHERE IFNULL(TRIM(p_filter_by_post_dates), '') <> '1' OR b.post_date BETWEEN v_post_from AND v_post_to
  ) o
  WHERE v_late NOT IN ('1', '2', '3')
     OR (v_late = '1' AND o.delay_primary > 0)
     OR (v_late = '2' AND o.delay_production > 0)
     OR (v_late = '3' AND o.delay_primary = 0 AND o.delay_production = 0)
  ORDER BY o.uzdat, o.uzid;
END //
DELIMITER ;

DELETE FROM tbl_fields_in_datasets_from_sp WHERE sp_name = 'prc_orders_delays_report';
INSERT INTO tbl_fields_in_datasets_from_sp (sp_name, ds_id, col_name, col_caption, hide, display_index, num_format, bold, sortable, `readonly`, totaltype, dyn_col) VALUES
('prc_orders_delays_report', '0', 'uzid', 'Užsakymo ID', 0, 0, '0', 0, 1, 1, 1, 0),
('prc_orders_delays_report', '0', 'order_number', 'Užsakymo Nr.', 0, 1, '', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'order_date', 'Užsakymo data', 0, 2, '#', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'customer', 'Užsakovas', 0, 3, '', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'executive_person', 'Atsakingas asmuo', 0, 4, '', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'manufactory', 'Cechas', 0, 5, '', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'primary_term', 'Pirminis terminas', 0, 6, '#', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'production_term', 'Gamybos terminas', 0, 7, '#', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'post_date', 'Pajamavimo data', 0, 8, '#', 0, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'delay_primary', 'Vėlavimas nuo pirminio termino, d.', 0, 9, '0', 1, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'delay_production', 'Vėlavimas nuo gamybos termino, d.', 0, 10, '0', 1, 1, 1, 0, 0),
('prc_orders_delays_report', '0', 'Color', 'Spalva', 1, 11, '', 0, 0, 1, 0, 0),
('prc_orders_delays_report', '0', 'quantity_minus', 'Pavėluota užsakymų', 1, 12, '', 0, 0, 1, 0, 0),
('prc_orders_delays_report', '0', 'quantity_plus', 'Nepavėluota užsakymų', 1, 13, '', 0, 0, 1, 0, 0),
('prc_orders_delays_report', '0', 'DelayedColor', 'Pavėluota', 1, 14, '', 0, 0, 1, 0, 0),
('prc_orders_delays_report', '0', 'NotDelayedHasPrimaryTermColor', 'Nepavėluota ir yra pirminis terminas', 1, 15, '', 0, 0, 1, 0, 0),
('prc_orders_delays_report', '0', 'NotDelayedHasProductionTermColor', 'Nepavėluota ir yra gamybos terminas', 1, 16, '', 0, 0, 1, 0, 0);
