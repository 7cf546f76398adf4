-- The whole current stock of warehouse p_paid: per product (preke: its name, else code) the
-- balance kiekis of its stock cards from all documents not deleted (see prc_get_sandelio_kiekis).
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_sandelio_kiekis_visas //
CREATE PROCEDURE prc_get_sandelio_kiekis_visas(IN p_paid VARCHAR(20))
BEGIN
  SELECT COALESCE(NULLIF(TRIM(z.pr_pavad), ''), NULLIF(TRIM(g.g_kodas), ''), CAST(k.prid AS CHAR)) AS preke,
         SUM(d.scdkiek * CASE n.scntip WHEN 'P' THEN 1 WHEN 'GP' THEN 1 WHEN 'S' THEN -1 WHEN 'GT' THEN -1 WHEN 'N' THEN -1 ELSE 0 END) AS kiekis
  FROM sck k
  JOIN scd d ON d.sckid = k.sckid
  JOIN scn n ON n.scnid = d.scnid AND n.del_date IS NULL
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE k.paid = TRIM(p_paid)
  GROUP BY k.prid, preke
  HAVING kiekis <> 0
  ORDER BY preke;
END //
DELIMITER ;
