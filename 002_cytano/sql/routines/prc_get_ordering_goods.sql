-- Lines of an order for an offer document, names in language p_lang (pr_zodynas where the
-- language has none). Unit values: kaina_be_PVM = line price plus its characteristics' prices,
-- Nuolaida = discount amount (procentas %), viso_kaina_BE_PVM / viso_kaina_SU_PVM = price after
-- discount without / with VAT (PVM %, Pvmsuma = VAT of one unit); tipas 1 = heading line.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_ordering_goods //
CREATE PROCEDURE prc_get_ordering_goods(IN p_uzid INT, IN p_lang VARCHAR(5))
BEGIN
  SELECT x.prid, x.tid, x.Preke,
    x.kaina AS kaina_be_PVM,
    ROUND(x.kaina * x.nuol / 100, 2) AS Nuolaida,
    x.nuol AS procentas,
    x.kaina - ROUND(x.kaina * x.nuol / 100, 2) AS viso_kaina_BE_PVM,
    x.kiekis,
    ROUND((x.kaina - ROUND(x.kaina * x.nuol / 100, 2)) * (1 + x.pvm / 100), 2) AS viso_kaina_SU_PVM,
    x.pvm AS PVM,
    ROUND((x.kaina - ROUND(x.kaina * x.nuol / 100, 2)) * x.pvm / 100, 2) AS Pvmsuma,
    x.tipas
  FROM (
    SELECT IFNULL(t.prid, 0) AS prid, t.tid,
      COALESCE(k.pr_pavad, z.pr_pavad, '') AS Preke,
      ROUND(t.tkaina + IFNULL((SELECT SUM(c.kaina) FROM turuz_charakt c WHERE c.tid = t.tid), 0), 2) AS kaina,
      t.tnuol AS nuol, ROUND(t.tkiek, 3) AS kiekis, t.tpvm AS pvm, CAST(t.ttipas AS SIGNED) AS tipas
    FROM turuz t
    LEFT JOIN goods_v g ON g.prid = t.prid
    LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
    LEFT JOIN pr_zodynas_kalb k ON k.pr_id = g.pr_id AND k.kalba = p_lang
    WHERE t.uzid = p_uzid AND t.del_date IS NULL
  ) x
  ORDER BY x.tid;
END //
DELIMITER ;
