-- Consignor e-mails sent (frmConsignation1, master grid). p_by_date '1': sent on p_date_from ..
-- p_date_to; p_consignor / p_warehouse: -1 (0, empty) all; p_sent_date_time: only the mails sent
-- at that time (NULL or empty: any). finallyposted 'taip' once posted against the consignor's
-- invoice, else 'ne'. prc_sold_cons_goods filters the same way, so every line has its mail here.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_posts_sold_cons_goods //
CREATE PROCEDURE prc_posts_sold_cons_goods(IN p_by_date VARCHAR(5), IN p_date_from VARCHAR(30), IN p_date_to VARCHAR(30),
  IN p_consignor VARCHAR(20), IN p_warehouse VARCHAR(20), IN p_sent_date_time VARCHAR(40))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_date_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_date_to);
  DECLARE v_sent DATETIME DEFAULT fnc_parse_datetime(p_sent_date_time);
  SELECT p.id, p.consignor_adrid, p.warehouse_paid,
         IFNULL(r.adrorg, '') AS consignor,
         IFNULL(s.pavad, '') AS warehouse,
         p.sent_date_time, p.sent_sum,
         IFNULL(p.invoice_number, '') AS invoice_number,
         p.invoice_date,
         IF(p.finally_posted = 1, 'taip', 'ne') AS finallyposted
  FROM tbl_posts_sold_cons_goods p
  LEFT JOIN refadr r ON r.adrid = p.consignor_adrid
  LEFT JOIN sandeliai s ON s.paid = p.warehouse_paid
  WHERE (IFNULL(TRIM(p_by_date), '') <> '1'
         OR ((v_from IS NULL OR DATE(p.sent_date_time) >= v_from) AND (v_to IS NULL OR DATE(p.sent_date_time) <= v_to)))
    AND (IFNULL(TRIM(p_consignor), '') IN ('', '-1', '0') OR p.consignor_adrid = TRIM(p_consignor))
    AND (IFNULL(TRIM(p_warehouse), '') IN ('', '-1', '0') OR p.warehouse_paid = TRIM(p_warehouse))
    AND (IFNULL(TRIM(p_sent_date_time), '') = '' OR p.sent_date_time = v_sent)
  ORDER BY p.sent_date_time DESC, r.adrorg, p.id;
END //
DELIMITER ;
