-- Tidies consignor e-mails not yet finally posted: lines whose sale document line is gone or whose
-- document is deleted are removed, then such mails left without lines.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_check_deleted_items //
CREATE PROCEDURE prc_check_deleted_items()
BEGIN
  DELETE t FROM tbl_sold_cons_goods t
  JOIN tbl_posts_sold_cons_goods p ON p.id = t.post_id AND p.finally_posted = 0
  WHERE t.scdid IS NOT NULL
    AND NOT EXISTS (SELECT 1 FROM scd d JOIN scn n ON n.scnid = d.scnid
                    WHERE d.scdid = t.scdid AND n.del_date IS NULL);
  DELETE p FROM tbl_posts_sold_cons_goods p
  WHERE p.finally_posted = 0
    AND NOT EXISTS (SELECT 1 FROM tbl_sold_cons_goods t WHERE t.post_id = p.id);
END //
DELIMITER ;
