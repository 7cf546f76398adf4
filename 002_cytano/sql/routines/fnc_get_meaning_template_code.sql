-- Value of a document template field: p_kind 'f' = invoice (scn.scnid = p_id). Codes (any case):
-- nr, data, pirkejas, pirkejo_adresas, pirkejo_kodas, pirkejo_pvm_kodas, pardavejas,
-- pardavejo_adresas, pardavejo_kodas, pardavejo_pvm_kodas, suma_be_pvm, pvm_suma, suma_su_pvm,
-- valiuta, pastaba. Unknown codes give NULL. Dates are 'yyyy-mm-dd' ('dd/mm/yyyy' for 'en').
DELIMITER //
DROP FUNCTION IF EXISTS fnc_get_meaning_template_code //
CREATE FUNCTION fnc_get_meaning_template_code(p_kind VARCHAR(5), p_id INT, p_kodas VARCHAR(100), p_kalba VARCHAR(5)) RETURNS TEXT CHARSET utf8mb4
READS SQL DATA
BEGIN
  DECLARE c VARCHAR(100);
  DECLARE v_sum, v_vat DECIMAL(15,2);
  SET c = LOWER(TRIM(IFNULL(p_kodas, '')));
  IF IFNULL(p_kind, '') <> 'f' OR NOT EXISTS (SELECT 1 FROM scn WHERE scnid = p_id) THEN
    RETURN NULL;
  END IF;
  IF c IN ('suma_be_pvm', 'pvm_suma', 'suma_su_pvm') THEN
    SELECT ROUND(IFNULL(SUM(sckcen), 0) / 10000, 2), ROUND(IFNULL(SUM(sckcen * scdpvm / 100), 0) / 10000, 2)
      INTO v_sum, v_vat FROM scd WHERE scnid = p_id;
    RETURN CASE c WHEN 'suma_be_pvm' THEN v_sum WHEN 'pvm_suma' THEN v_vat ELSE v_sum + v_vat END;
  END IF;
  RETURN (
    SELECT CASE c
      WHEN 'nr' THEN n.scnnr
      WHEN 'data' THEN DATE_FORMAT(n.scndat, IF(p_kalba = 'en', '%d/%m/%Y', '%Y-%m-%d'))
      WHEN 'pirkejas' THEN r.adrorg
      WHEN 'pirkejo_adresas' THEN r.adradr
      WHEN 'pirkejo_kodas' THEN r.adrimk
      WHEN 'pirkejo_pvm_kodas' THEN r.adrpvmk
      WHEN 'pardavejas' THEN i.pnam_c
      WHEN 'pardavejo_adresas' THEN i.padr_c
      WHEN 'pardavejo_kodas' THEN i.pimkod_c
      WHEN 'pardavejo_pvm_kodas' THEN i.pvmkod_c
      WHEN 'valiuta' THEN v.valkod
      WHEN 'pastaba' THEN n.pastaba
      ELSE NULL END
    FROM scn n
    LEFT JOIN refadr r ON r.adrid = n.adrid
    LEFT JOIN val v ON v.valid = n.valid
    LEFT JOIN (SELECT * FROM imones ORDER BY pagr DESC, im_id LIMIT 1) i ON 1 = 1
    WHERE n.scnid = p_id);
END //
DELIMITER ;
