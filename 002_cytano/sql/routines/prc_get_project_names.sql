-- Projects running in a period, for the tools and machines schedule (FormMechGraph) → c0 uzid (the
-- project's order, as turuz_nuom.uzid), c1 proj_pavad. p_from / p_to as culture date text (with
-- or without time); NULL or empty = open end, both NULL = all projects.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_project_names //
CREATE PROCEDURE prc_get_project_names(IN p_from VARCHAR(40), IN p_to VARCHAR(40))
BEGIN
  DECLARE v_from DATE DEFAULT fnc_parse_date(p_from);
  DECLARE v_to DATE DEFAULT fnc_parse_date(p_to);
  SELECT p.uzid, p.proj_pavad
  FROM uz_proj p
  JOIN uz u ON u.uzid = p.uzid
  WHERE u.del_date IS NULL
    AND (v_to IS NULL OR p.proj_ppra IS NULL OR p.proj_ppra <= v_to)
    AND (v_from IS NULL OR p.proj_ppab IS NULL OR p.proj_ppab >= v_from)
  ORDER BY p.proj_pavad, p.proj_id;
END //
DELIMITER ;
