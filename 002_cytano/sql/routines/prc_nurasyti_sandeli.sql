-- Empties warehouse p_paid: one write-off document (scn.scntip 'N', today, made by employee
-- p_darid) with a line for every stock card of the warehouse whose current balance is positive,
-- at the card's unit cost. Nothing in stock: no document.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_nurasyti_sandeli //
CREATE PROCEDURE prc_nurasyti_sandeli(IN p_paid VARCHAR(20), IN p_darid VARCHAR(20))
BEGIN
  DECLARE v_scnid INT;
  DECLARE EXIT HANDLER FOR SQLEXCEPTION
  BEGIN
    ROLLBACK;
    RESIGNAL;
  END;
  DROP TEMPORARY TABLE IF EXISTS tmp_nurasyti_sandeli;
  CREATE TEMPORARY TABLE tmp_nurasyti_sandeli AS
  SELECT k.sckid, k.sckkaina,
         SUM(d.scdkiek * CASE n.scntip WHEN 'P' THEN 1 WHEN 'GP' THEN 1 WHEN 'S' THEN -1 WHEN 'GT' THEN -1 WHEN 'N' THEN -1 ELSE 0 END) AS likutis
  FROM sck k
  JOIN scd d ON d.sckid = k.sckid
  JOIN scn n ON n.scnid = d.scnid AND n.del_date IS NULL
  WHERE k.paid = TRIM(p_paid)
  GROUP BY k.sckid, k.sckkaina
  HAVING likutis > 0;
  IF EXISTS (SELECT 1 FROM tmp_nurasyti_sandeli) THEN
    START TRANSACTION;
    INSERT INTO scn (paid, scnnr, scndat, scnopdat, scntip, darid, pastaba)
    VALUES (TRIM(p_paid), CONCAT('NUR-', TRIM(p_paid), '-', DATE_FORMAT(NOW(), '%Y%m%d%H%i%s')), CURDATE(), CURDATE(), 'N',
            IF(TRIM(p_darid) REGEXP '^[0-9]+$', TRIM(p_darid), NULL), 'Sandėlio ištuštinimas');
    SET v_scnid = LAST_INSERT_ID();
    INSERT INTO scd (scnid, sckid, scdkiek, sckprice, sckcen)
    SELECT v_scnid, t.sckid, t.likutis, t.sckkaina, ROUND(t.likutis * t.sckkaina)
    FROM tmp_nurasyti_sandeli t ORDER BY t.sckid;
    COMMIT;
  END IF;
  DROP TEMPORARY TABLE IF EXISTS tmp_nurasyti_sandeli;
END //
DELIMITER ;
