-- Lines of an invoice (warehouse document scn) for a document template, names in language
-- p_kalba ('lt', 'en', 'ru'; pr_zodynas where the language has none). Amounts are in the
-- document's currency; weights and volume are totals of the line.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_invoices_goods //
CREATE PROCEDURE prc_get_invoices_goods(IN p_scnid INT, IN p_kalba VARCHAR(5))
BEGIN
  SELECT
    c.prid AS kodas,
    COALESCE(NULLIF(TRIM(d.pr_pvd), ''), k.pr_pavad, z.pr_pavad, '') AS pavad,
    IFNULL(k.trump_apras, '') AS short_desc,
    IFNULL(g.gvnt, '') AS vienetas,
    ROUND(d.scdkiek, 3) AS kiekis,
    IFNULL(g.pakavimas, '') AS pakavimas,
    IF(IFNULL(g.pak_kiekis, 0) > 0, CEILING(d.scdkiek / g.pak_kiekis), NULL) AS kartonokiekis,
    IF(IFNULL(g.pak_kiekis, 0) > 0, ROUND(g.pak_kiekis * IFNULL(g.bruto, 0), 3), NULL) AS kartonosvoris,
    ROUND(d.scdkiek * IFNULL(g.bruto, 0), 3) AS bruto,
    ROUND(d.scdkiek * IFNULL(g.neto, 0), 3) AS neto,
    ROUND(d.scdkiek * IFNULL(g.turis, 0), 3) AS turis,
    ROUND(d.sckprice / 10000, 4) AS vienetokainaeurais,
    d.scdnuol AS discount,
    ROUND(d.sckcen / 10000, 2) AS amount,
    d.scdpvm AS pvm,
    ROUND(d.sckcen / 10000 * d.scdpvm / 100, 2) AS pvmsuma,
    IFNULL(r.adrorg, '') AS gamintojas
  FROM scd d
  JOIN scn n ON n.scnid = d.scnid
  LEFT JOIN sck c ON c.sckid = d.sckid
  LEFT JOIN goods_v g ON g.prid = c.prid
  LEFT JOIN pr_zodynas z ON z.pr_id = g.pr_id
  LEFT JOIN pr_zodynas_kalb k ON k.pr_id = g.pr_id AND k.kalba = p_kalba
  LEFT JOIN refadr r ON r.adrid = g.gamintojas
  WHERE d.scnid = p_scnid
  ORDER BY d.scdid;
END //
DELIMITER ;
