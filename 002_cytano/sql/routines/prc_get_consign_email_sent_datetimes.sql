-- The times consignor e-mails were sent (tbl_posts_sold_cons_goods), newest first: id (the first
-- mail of that time), sent_date_time.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_consign_email_sent_datetimes //
CREATE PROCEDURE prc_get_consign_email_sent_datetimes()
BEGIN
  SELECT MIN(p.id) AS id, p.sent_date_time
  FROM tbl_posts_sold_cons_goods p
  GROUP BY p.sent_date_time
  ORDER BY p.sent_date_time DESC;
END //
DELIMITER ;
