-- Stock of warehouse p_paid on date p_date: per product (preke: its name, else code) the balance
-- kiekis of its stock cards (sck.paid) from documents not deleted up to that date (operation
-- date, else document date), signed by scn.scntip ('P', 'GP' in; 'S', 'GT', 'N' out). Products
-- with a zero balance are left out.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_sandelio_kiekis //
CREATE PROCEDURE prc_get_sandelio_kiekis(IN p_paid VARCHAR(20), IN p_date VARCHAR(30))
BEGIN
  DECLARE v_date DATE DEFAULT IFNULL(fnc_parse_date(p_date), CURDATE());
  SELECT COALESCE(NULLIF(TRIM(z.pr_pavad), ''), NULLIF(TRIM(g.g_kodas), ''), CAST(k.prid AS CHAR)) AS preke,
         SUM(d.scdkiek * CASE n.scntip WHEN 'P' THEN 1 WHEN 'GP' THEN 1 WHEN 'S' THEN -1 WHEN 'GT' THEN -1 WHEN 'N' THEN -1 ELSE 0 END) AS kiekis
  FROM sck k
  JOIN scd d ON d.sckid = k.sckid
  JOIN scn n ON n.scnid = d.scnid AND n.del_date IS NULL
  LEFT JOIN goods_v g ON g.prid = k.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  WHERE k.paid = TRIM(p_paid)
    AND COALESCE(n.scnopdat, n.scndat) <= v_date
  GROUP BY k.prid, preke
  HAVING kiekis <> 0
  ORDER BY preke;
END //
DELIMITER ;
