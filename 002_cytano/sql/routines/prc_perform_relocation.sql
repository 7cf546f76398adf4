-- Carries over the month's unfinished plan of a project (frmBuilding, "perkelti"): for every work
-- whose plan for the month of p_date (turuz_menuo.p_kiekis) exceeds what was completed in it (the
-- accepted quantity, else the quantity done by turuz_diena), the remainder leaves this month's
-- plan and is added to next month's.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_perform_relocation //
CREATE PROCEDURE prc_perform_relocation(IN p_date VARCHAR(30), IN p_proj_id VARCHAR(20))
BEGIN
  DECLARE v_end DATE DEFAULT LAST_DAY(IFNULL(fnc_parse_date(p_date), CURDATE()));
  DECLARE v_men DATE DEFAULT DATE_SUB(v_end, INTERVAL DAYOFMONTH(v_end) - 1 DAY);
  DECLARE v_next DATE DEFAULT DATE_ADD(DATE_SUB(v_end, INTERVAL DAYOFMONTH(v_end) - 1 DAY), INTERVAL 1 MONTH);

  DROP TEMPORARY TABLE IF EXISTS tmp_relocation;
  CREATE TEMPORARY TABLE tmp_relocation (tid INT PRIMARY KEY, likutis DECIMAL(15,4));
  INSERT INTO tmp_relocation (tid, likutis)
  SELECT x.tid, x.p_kiekis - x.baigta
  FROM (
    SELECT m.tid, m.p_kiekis,
           IF(m.atl_kiekis > 0, m.atl_kiekis,
              IFNULL((SELECT SUM(d.kiekis) FROM turuz_diena d WHERE d.tid = m.tid AND d.diena BETWEEN v_men AND v_end), 0)) AS baigta
    FROM turuz_menuo m
    JOIN turuz t ON t.tid = m.tid AND t.del_date IS NULL
    JOIN uz_proj_etap e ON e.uzid = t.uzid
    WHERE e.proj_id = p_proj_id AND m.men = v_men
  ) x
  WHERE x.p_kiekis > x.baigta;

  UPDATE turuz_menuo m JOIN tmp_relocation r ON r.tid = m.tid
  SET m.p_kiekis = m.p_kiekis - r.likutis
  WHERE m.men = v_men;

  INSERT INTO turuz_menuo (tid, men, p_kiekis, atl_kiekis)
  SELECT r.tid, v_next, r.likutis, 0 FROM tmp_relocation r
  ON DUPLICATE KEY UPDATE p_kiekis = turuz_menuo.p_kiekis + VALUES(p_kiekis);

  DROP TEMPORARY TABLE IF EXISTS tmp_relocation;
END //
DELIMITER ;
