-- Helper of the personnel planning reports: fills the session's temporary table tmp_proj_darb with
-- the employees planned for projects (proj_darbuotojai, not deleted) and their project, customer
-- and trip data. Filters ('' / '-1' / NULL = any; dates as text): p_uzid the order; p_uz customer
-- (name part or adrid); departure p_dep_from..p_dep_to, project start p_ps_*, project end p_pe_*,
-- employee's work start p_ws_* and end p_we_*; p_city departure town (name), p_trans transport
-- (name), p_reis trip number part, p_proj project (order) number part or uzid.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_proj_darb_fill //
CREATE PROCEDURE prc_proj_darb_fill(IN p_uzid VARCHAR(20), IN p_uz VARCHAR(255),
  IN p_dep_from VARCHAR(40), IN p_dep_to VARCHAR(40), IN p_ps_from VARCHAR(40), IN p_ps_to VARCHAR(40),
  IN p_pe_from VARCHAR(40), IN p_pe_to VARCHAR(40), IN p_ws_from VARCHAR(40), IN p_ws_to VARCHAR(40),
  IN p_we_from VARCHAR(40), IN p_we_to VARCHAR(40), IN p_city VARCHAR(100), IN p_trans VARCHAR(100),
  IN p_reis VARCHAR(50), IN p_proj VARCHAR(100))
BEGIN
  DECLARE d1 DATE DEFAULT fnc_parse_date(p_dep_from);
  DECLARE d2 DATE DEFAULT fnc_parse_date(p_dep_to);
  DECLARE d3 DATE DEFAULT fnc_parse_date(p_ps_from);
  DECLARE d4 DATE DEFAULT fnc_parse_date(p_ps_to);
  DECLARE d5 DATE DEFAULT fnc_parse_date(p_pe_from);
  DECLARE d6 DATE DEFAULT fnc_parse_date(p_pe_to);
  DECLARE d7 DATE DEFAULT fnc_parse_date(p_ws_from);
  DECLARE d8 DATE DEFAULT fnc_parse_date(p_ws_to);
  DECLARE d9 DATE DEFAULT fnc_parse_date(p_we_from);
  DECLARE d10 DATE DEFAULT fnc_parse_date(p_we_to);
  DROP TEMPORARY TABLE IF EXISTS tmp_proj_darb;
  CREATE TEMPORARY TABLE tmp_proj_darb AS
  SELECT pd.id, pd.uzid, p.proj_id, u.adrid_g AS adrid,
    fnc_get_order_number(u.uzid, u.uznum, u.uzid) AS proj_nr,
    COALESCE(NULLIF(TRIM(r.adrorg), ''), c.username, '') AS klientas,
    IFNULL(r.adradr, '') AS kl_adresas,
    IFNULL(p.proj_pavad, '') AS projektas, IFNULL(p.proj_pav, '') AS objektas,
    p.proj_ppra, p.proj_ppab, p.verte,
    IFNULL(TRIM(CONCAT(IFNULL(a.d_var, ''), ' ', IFNULL(a.d_pav, ''))), '') AS atsakingas,
    pd.darid, TRIM(CONCAT(IFNULL(d.d_var, ''), ' ', IFNULL(d.d_pav, ''))) AS darbuotojas,
    d.d_gim_data, IFNULL(pa.par_pav, '') AS pareigos, IFNULL(d.d_tel, '') AS telefonas,
    pd.darbo_pradzia, pd.darbo_pabaiga, pd.isvykimo_data,
    IFNULL(m.miestas, '') AS miestas, IFNULL(t.pavad, '') AS transportas, IFNULL(pd.reiso_nr, '') AS reiso_nr,
    pd.kom_pradzia, pd.kom_pabaiga, IFNULL(pd.apgyv_vieta, '') AS apgyv_vieta,
    IFNULL(pd.apgyv_adresas, '') AS apgyv_adresas, IFNULL(pd.apgyv_tel, '') AS apgyv_tel,
    IFNULL(pd.bilieto_nr, '') AS bilieto_nr, IFNULL(pd.marsrutas, '') AS marsrutas, pd.reiso_laikas
  FROM proj_darbuotojai pd
  JOIN uz u ON u.uzid = pd.uzid
  LEFT JOIN uz_proj p ON p.proj_id = (SELECT MIN(p2.proj_id) FROM uz_proj p2 WHERE p2.uzid = u.uzid)
  LEFT JOIN refadr r ON r.adrid = u.adrid_g
  LEFT JOIN uzsakovai c ON c.adrid = u.adrid_g
  LEFT JOIN dar a ON a.darid = u.darid
  JOIN dar d ON d.darid = pd.darid
  LEFT JOIN par pa ON pa.par = d.par
  LEFT JOIN zod_miestai m ON m.id = pd.miestas_id
  LEFT JOIN proj_transportas t ON t.id = pd.transp_id
  WHERE pd.del_date IS NULL AND u.del_date IS NULL
    AND (IFNULL(TRIM(p_uzid), '') IN ('', '-1') OR pd.uzid = TRIM(p_uzid))
    AND (IFNULL(TRIM(p_uz), '') IN ('', '-1') OR r.adrorg LIKE CONCAT('%', TRIM(p_uz), '%')
         OR c.username LIKE CONCAT('%', TRIM(p_uz), '%') OR CAST(u.adrid_g AS CHAR) = TRIM(p_uz))
    AND (d1 IS NULL OR DATE(pd.isvykimo_data) >= d1) AND (d2 IS NULL OR DATE(pd.isvykimo_data) <= d2)
    AND (d3 IS NULL OR p.proj_ppra >= d3) AND (d4 IS NULL OR p.proj_ppra <= d4)
    AND (d5 IS NULL OR p.proj_ppab >= d5) AND (d6 IS NULL OR p.proj_ppab <= d6)
    AND (d7 IS NULL OR pd.darbo_pradzia >= d7) AND (d8 IS NULL OR pd.darbo_pradzia <= d8)
    AND (d9 IS NULL OR pd.darbo_pabaiga >= d9) AND (d10 IS NULL OR pd.darbo_pabaiga <= d10)
    AND (IFNULL(TRIM(p_city), '') IN ('', '-1') OR m.miestas = TRIM(p_city))
    AND (IFNULL(TRIM(p_trans), '') IN ('', '-1') OR t.pavad = TRIM(p_trans))
    AND (IFNULL(TRIM(p_reis), '') = '' OR pd.reiso_nr LIKE CONCAT('%', TRIM(p_reis), '%'))
    AND (IFNULL(TRIM(p_proj), '') = '' OR u.uznum LIKE CONCAT('%', TRIM(p_proj), '%') OR CAST(u.uzid AS CHAR) = TRIM(p_proj));
END //
DELIMITER ;
