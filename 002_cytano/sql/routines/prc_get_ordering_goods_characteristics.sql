-- Characteristics chosen for an order line (p_tid of order p_uzid, product p_prid): name and
-- short name in language p_lang (else 'lt'), value and the price they add.
DELIMITER //
DROP PROCEDURE IF EXISTS prc_get_ordering_goods_characteristics //
CREATE PROCEDURE prc_get_ordering_goods_characteristics(IN p_prid INT, IN p_uzid INT, IN p_tid INT, IN p_lang VARCHAR(5))
BEGIN
  SELECT COALESCE(l.pavad, lt.pavad, '') AS Pavadinimas,
    IFNULL(c.reiksme, '') AS Reiksme,
    COALESCE(l.trump_pavad, lt.trump_pavad, '') AS trump_pavad,
    c.kaina
  FROM turuz_charakt c
  JOIN turuz t ON t.tid = c.tid
  LEFT JOIN prek_charakteristikos l ON l.ch_id = c.ch_id AND l.kalba = p_lang
  LEFT JOIN prek_charakteristikos lt ON lt.ch_id = c.ch_id AND lt.kalba = 'lt'
  WHERE c.tid = p_tid AND t.uzid = p_uzid AND (IFNULL(p_prid, 0) = 0 OR t.prid = p_prid)
  ORDER BY c.id;
END //
DELIMITER ;
