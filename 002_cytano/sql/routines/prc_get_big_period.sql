-- FormCirculationReport with details: as prc_get_big_book, but per account and month
-- ('yyyy-mm', c1) of p_data_begin .. p_data_end, each month with its own start and end balance.
-- Months with no balance and no turnover are left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_big_period //
CREATE PROCEDURE prc_get_big_period(IN p_sask_kodai TEXT, IN p_data_begin VARCHAR(40), IN p_data_end VARCHAR(40), IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_list TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_sask_kodai, '')), IFNULL(NULLIF(p_delim, ''), ','), ','), ' ', '');
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_data_begin);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_data_end);
  IF v_from IS NULL THEN SET v_from = IFNULL((SELECT MIN(dk_data) FROM bu_did_kn), CURDATE()); END IF;
  IF v_to IS NULL THEN SET v_to = IFNULL((SELECT MAX(dk_data) FROM bu_did_kn), CURDATE()); END IF;
  WITH RECURSIVE men (m_nuo) AS (
    SELECT v_from - INTERVAL (DAY(v_from) - 1) DAY
    UNION ALL SELECT m_nuo + INTERVAL 1 MONTH FROM men WHERE m_nuo + INTERVAL 1 MONTH <= v_to
  )
  SELECT y.sask_kodas AS `Code`, DATE_FORMAT(y.m_nuo, '%Y-%m') AS `Period`, y.pavad AS `Name`,
    IF(y.pradzia > 0, y.pradzia, 0) AS `Opening debit`,
    IF(y.pradzia < 0, -y.pradzia, 0) AS `Opening credit`,
    y.deb AS `Debit turnover`,
    y.kred AS `Credit turnover`,
    IF(y.pradzia + y.deb - y.kred > 0, y.pradzia + y.deb - y.kred, 0) AS `Closing debit`,
    IF(y.pradzia + y.deb - y.kred < 0, -(y.pradzia + y.deb - y.kred), 0) AS `Closing credit`
  FROM (
    SELECT s.sask_kodas, s.pavad, m.m_nuo,
      IFNULL(SUM(CASE WHEN k.dk_data < GREATEST(m.m_nuo, v_from) THEN IF(k.dk_debetas = s.sask_kodas, k.dk_suma, -k.dk_suma) END), 0) AS pradzia,
      IFNULL(SUM(CASE WHEN k.dk_data >= GREATEST(m.m_nuo, v_from) AND k.dk_debetas = s.sask_kodas THEN k.dk_suma END), 0) AS deb,
      IFNULL(SUM(CASE WHEN k.dk_data >= GREATEST(m.m_nuo, v_from) AND k.dk_kreditas = s.sask_kodas THEN k.dk_suma END), 0) AS kred
    FROM bu_saskaitos s
    JOIN men m
    LEFT JOIN bu_did_kn k ON (k.dk_debetas = s.sask_kodas OR k.dk_kreditas = s.sask_kodas)
      AND k.dk_data <= LEAST(LAST_DAY(m.m_nuo), v_to)
    WHERE v_list = '' OR FIND_IN_SET(s.sask_kodas, v_list)
    GROUP BY s.sask_kodas, s.pavad, m.m_nuo
  ) y
  WHERE y.pradzia <> 0 OR y.deb <> 0 OR y.kred <> 0
  ORDER BY y.sask_kodas, y.m_nuo;
END //
DELIMITER ;
