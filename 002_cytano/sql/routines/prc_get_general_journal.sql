-- FormTransactionLogSheet, the general journal: ledger entries (bu_did_kn) dated p_data_begin ..
-- p_data_end (text dates) that touch the accounts in p_sask_kodai (codes joined by p_delim; '' =
-- all accounts). Debit / Credit hold the entry's amount on the side where a chosen account stands
-- (both sides when no account is chosen); "Currency Debit" / "Currency Credit" likewise in the
-- document currency. Filters: p_adrid customer, p_padzid division, p_valid currency (-1 = all),
-- p_oper operation, p_doknum document number part ('' = all). p_grupavimas '1' date, '2' customer,
-- '3' operation, '4' account ('0' none): after each group a subtotal row whose Rate reads
-- "Viso: <group>". p_rusiavimas 'doc' sorts by document number inside groups, else by date.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_general_journal //
CREATE PROCEDURE prc_get_general_journal(IN p_sask_kodai TEXT, IN p_data_begin VARCHAR(40), IN p_data_end VARCHAR(40),
  IN p_adrid VARCHAR(20), IN p_padzid VARCHAR(20), IN p_doknum VARCHAR(100), IN p_oper VARCHAR(20), IN p_valid VARCHAR(20),
  IN p_grupavimas VARCHAR(5), IN p_rusiavimas VARCHAR(20), IN p_delim VARCHAR(5))
BEGIN
  DECLARE v_list TEXT DEFAULT REPLACE(REPLACE(TRIM(IFNULL(p_sask_kodai, '')), IFNULL(NULLIF(p_delim, ''), ','), ','), ' ', '');
  DECLARE v_from DATE DEFAULT IFNULL(fnc_parse_date(p_data_begin), '1000-01-01');
  DECLARE v_to DATE DEFAULT IFNULL(fnc_parse_date(p_data_end), '9999-12-31');
  DECLARE v_grp VARCHAR(5) DEFAULT TRIM(IFNULL(p_grupavimas, '0'));
  DROP TEMPORARY TABLE IF EXISTS tmp_journal;
  CREATE TEMPORARY TABLE tmp_journal AS
  SELECT x.*,
    CASE v_grp
      WHEN '1' THEN DATE_FORMAT(x.dk_data, '%Y-%m-%d')
      WHEN '2' THEN IFNULL(x.klientas, '')
      WHEN '3' THEN IFNULL(x.operacija, '')
      WHEN '4' THEN IF(v_list = '' OR FIND_IN_SET(x.dk_debetas, v_list), x.dk_debetas, x.dk_kreditas)
      ELSE '' END AS grp,
    0 AS suma_eil
  FROM (
    SELECT k.dk_id, k.dk_data, k.dk_doknr, IFNULL(o.pavad, IFNULL(k.dk_oper, '')) AS operacija,
      COALESCE(NULLIF(TRIM(r.adrorg), ''), c.username, '') AS klientas, IFNULL(s.pavad, '') AS padalinys,
      k.dk_debetas, k.dk_kreditas, IFNULL(k.dk_aprasas, '') AS aprasas, IFNULL(v.valkod, '') AS valiuta, k.dk_kursas,
      IF(v_list = '' OR FIND_IN_SET(k.dk_debetas, v_list), k.dk_suma, 0) AS debetas,
      IF(v_list = '' OR FIND_IN_SET(k.dk_kreditas, v_list), k.dk_suma, 0) AS kreditas,
      IF(v_list = '' OR FIND_IN_SET(k.dk_debetas, v_list), k.dk_suma_val, 0) AS val_debetas,
      IF(v_list = '' OR FIND_IN_SET(k.dk_kreditas, v_list), k.dk_suma_val, 0) AS val_kreditas
    FROM bu_did_kn k
    LEFT JOIN bu_operacijos o ON o.oper_kodas = k.dk_oper
    LEFT JOIN refadr r ON r.adrid = k.adrid
    LEFT JOIN uzsakovai c ON c.adrid = k.adrid
    LEFT JOIN sandeliai s ON s.paid = k.padzid
    LEFT JOIN val v ON v.valid = k.valid
    WHERE k.dk_data BETWEEN v_from AND v_to
      AND (v_list = '' OR FIND_IN_SET(k.dk_debetas, v_list) OR FIND_IN_SET(k.dk_kreditas, v_list))
      AND (IFNULL(TRIM(p_adrid), '') IN ('', '-1') OR k.adrid = TRIM(p_adrid))
      AND (IFNULL(TRIM(p_padzid), '') IN ('', '-1') OR k.padzid = TRIM(p_padzid))
      AND (IFNULL(TRIM(p_valid), '') IN ('', '-1') OR k.valid = TRIM(p_valid))
      AND (IFNULL(TRIM(p_oper), '') = '' OR k.dk_oper = TRIM(p_oper))
      AND (IFNULL(TRIM(p_doknum), '') = '' OR k.dk_doknr LIKE CONCAT('%', TRIM(p_doknum), '%'))
  ) x;
  IF v_grp IN ('1', '2', '3', '4') THEN
    INSERT INTO tmp_journal (dk_id, dk_data, dk_doknr, operacija, klientas, padalinys, dk_debetas, dk_kreditas, aprasas,
                             valiuta, dk_kursas, debetas, kreditas, val_debetas, val_kreditas, grp, suma_eil)
    SELECT 0, '1000-01-01', '', '', '', '', '', '', '', '', 0, SUM(debetas), SUM(kreditas), SUM(val_debetas), SUM(val_kreditas), grp, 1
    FROM tmp_journal GROUP BY grp;
  END IF;
  SELECT
    IF(j.suma_eil = 1, NULL, j.dk_data) AS `Data`,
    j.dk_doknr AS `Document`,
    j.operacija AS `Operation`,
    j.klientas AS `Customer`,
    j.padalinys AS `Division`,
    j.dk_debetas AS `Account Debit`,
    j.dk_kreditas AS `Account Credit`,
    j.aprasas AS `Description`,
    j.valiuta AS `Currency`,
    IF(j.suma_eil = 1, CONCAT('Viso: ', j.grp), TRIM(TRAILING '.' FROM TRIM(TRAILING '0' FROM CAST(j.dk_kursas AS CHAR)))) AS `Rate`,
    j.debetas AS `Debit`,
    j.kreditas AS `Credit`,
    j.val_debetas AS `Currency Debit`,
    j.val_kreditas AS `Currency Credit`
  FROM tmp_journal j
  ORDER BY j.grp, j.suma_eil, IF(LOWER(TRIM(IFNULL(p_rusiavimas, ''))) = 'doc', j.dk_doknr, ''), j.dk_data, j.dk_doknr, j.dk_id;
END //
DELIMITER ;
