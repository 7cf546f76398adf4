-- FormCirculationReport, account turnover for p_data_begin .. p_data_end (text dates): per account
-- of p_sask_kodai (codes joined by p_delim; '' = all) its code (c0), the period (c1), name, the
-- balance at the start (debit or credit side), the debit and credit turnover and the balance at the
-- end, from the ledger bu_did_kn. Accounts with no balance and no turnover are left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_big_book //
CREATE PROCEDURE prc_get_big_book(IN p_sask_kodai TEXT, IN p_data_begin VARCHAR(40), IN p_data_end VARCHAR(40), IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_list TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_sask_kodai, '')), IFNULL(NULLIF(p_delim, ''), ','), ','), ' ', '');
  DECLARE v_from DATE DEFAULT IFNULL(fnc_parse_date(p_data_begin), '1000-01-01');
  DECLARE v_to DATE DEFAULT IFNULL(fnc_parse_date(p_data_end), '9999-12-31');
  SELECT y.sask_kodas AS `Code`,
    CONCAT(DATE_FORMAT(v_from, '%Y-%m-%d'), ' - ', DATE_FORMAT(v_to, '%Y-%m-%d')) AS `Period`,
    y.pavad AS `Name`,
    IF(y.pradzia > 0, y.pradzia, 0) AS `Opening debit`,
    IF(y.pradzia < 0, -y.pradzia, 0) AS `Opening credit`,
    y.deb AS `Debit turnover`,
    y.kred AS `Credit turnover`,
    IF(y.pradzia + y.deb - y.kred > 0, y.pradzia + y.deb - y.kred, 0) AS `Closing debit`,
    IF(y.pradzia + y.deb - y.kred < 0, -(y.pradzia + y.deb - y.kred), 0) AS `Closing credit`
  FROM (
    SELECT s.sask_kodas, s.pavad,
      IFNULL(SUM(CASE WHEN k.dk_data < v_from THEN IF(k.dk_debetas = s.sask_kodas, k.dk_suma, -k.dk_suma) END), 0) AS pradzia,
      IFNULL(SUM(CASE WHEN k.dk_data >= v_from AND k.dk_debetas = s.sask_kodas THEN k.dk_suma END), 0) AS deb,
      IFNULL(SUM(CASE WHEN k.dk_data >= v_from AND k.dk_kreditas = s.sask_kodas THEN k.dk_suma END), 0) AS kred
    FROM bu_saskaitos s
    LEFT JOIN bu_did_kn k ON (k.dk_debetas = s.sask_kodas OR k.dk_kreditas = s.sask_kodas) AND k.dk_data <= v_to
    WHERE v_list = '' OR FIND_IN_SET(s.sask_kodas, v_list)
    GROUP BY s.sask_kodas, s.pavad
  ) y
  WHERE y.pradzia <> 0 OR y.deb <> 0 OR y.kred <> 0
  ORDER BY y.sask_kodas;
END //
DELIMITER ;
