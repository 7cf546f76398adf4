-- Tools and machines (goods_v.tipas 3) → prid (c0), g_kodas, pr_pavad (c2), grupe (mech_grupes).
-- p_filter: part of the name or code, '' = all.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_mechanisms //
CREATE PROCEDURE prc_get_mechanisms(IN p_filter VARCHAR(255))
BEGIN
  SELECT g.prid, IFNULL(g.g_kodas, '') AS g_kodas, IFNULL(z.pr_pavad, '') AS pr_pavad, IFNULL(g.grupe, 0) AS grupe
  FROM goods_v g
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE g.tipas = '3'
    AND (IFNULL(TRIM(p_filter), '') = '' OR z.pr_pavad LIKE CONCAT('%', TRIM(p_filter), '%') OR g.g_kodas LIKE CONCAT('%', TRIM(p_filter), '%'))
  ORDER BY g.grupe, z.pr_pavad, g.prid;
END //
DELIMITER ;
