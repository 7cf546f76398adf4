-- Number of catalogue groups with code OVES (the operation workflow group); the operations menu
-- opens its form only when there is exactly one → cat_gr_cnt.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_cat_gr_cnt_with_code_oves //
CREATE PROCEDURE prc_get_cat_gr_cnt_with_code_oves()
BEGIN
  SELECT COUNT(*) AS cat_gr_cnt FROM pg_seima WHERE kodas = 'OVES' AND del_date IS NULL;
END //
DELIMITER ;
