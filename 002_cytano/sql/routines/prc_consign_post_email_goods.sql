-- After the consignor e-mail went out: its goods (tmp_consign_email_goods of this session) are
-- stored as sent, one tbl_posts_sold_cons_goods row per consignor and warehouse (sent now, sent_sum
-- = their cost sum) with its lines in tbl_sold_cons_goods; lines already reported in an earlier mail
-- are left out. The session's goods are then cleared. Nothing prepared in this session: an error.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_consign_post_email_goods //
CREATE PROCEDURE prc_consign_post_email_goods()
BEGIN
  DECLARE v_now DATETIME DEFAULT NOW();
  DECLARE v_done INT DEFAULT 0;
  DECLARE v_adrid INT;
  DECLARE v_paid INT;
  DECLARE v_sum DECIMAL(15,2);
  DECLARE v_post INT;
  DECLARE cur CURSOR FOR
    SELECT t.consignor_adrid, t.warehouse_paid, SUM(t.cost_sum)
    FROM tmp_consign_email_goods t
    WHERE t.consignor_adrid IS NOT NULL
      AND (t.scdid IS NULL OR NOT EXISTS (SELECT 1 FROM tbl_sold_cons_goods s WHERE s.scdid = t.scdid))
    GROUP BY t.consignor_adrid, t.warehouse_paid;
  DECLARE CONTINUE HANDLER FOR NOT FOUND SET v_done = 1;
  DECLARE EXIT HANDLER FOR 1146
    SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Nėra paruoštų laiško prekių: laiškas turi būti suformuotas tuo pačiu prisijungimu.';

  OPEN cur;
  read_loop: LOOP
    FETCH cur INTO v_adrid, v_paid, v_sum;
    IF v_done = 1 THEN
      LEAVE read_loop;
    END IF;
    INSERT INTO tbl_posts_sold_cons_goods (consignor_adrid, warehouse_paid, sent_date_time, sent_sum)
    VALUES (v_adrid, v_paid, v_now, IFNULL(v_sum, 0));
    SET v_post = LAST_INSERT_ID();
    INSERT INTO tbl_sold_cons_goods (post_id, scnid, scdid, sckid, product_code, add_code, product_title, unit,
      sold_quantity, currency_code, cost, cost_sum, sold_date, get_document_number)
    SELECT v_post, t.scnid, t.scdid, t.sckid, t.product_code, t.add_code, t.product_title, t.unit,
           t.sold_quantity, t.currency_code, t.cost, t.cost_sum, t.sold_date, t.get_document_number
    FROM tmp_consign_email_goods t
    WHERE t.consignor_adrid = v_adrid AND t.warehouse_paid <=> v_paid
      AND (t.scdid IS NULL OR NOT EXISTS (SELECT 1 FROM tbl_sold_cons_goods s WHERE s.scdid = t.scdid))
    ORDER BY t.id;
  END LOOP;
  CLOSE cur;
  DELETE FROM tmp_consign_email_goods;
END //
DELIMITER ;
