-- One attribute of an order, chosen by p_what: 'num' its number (fnc_get_order_number), 'dat'
-- its date, 'kl' its customer, 'sum' its total without VAT (lines of turuz with their
-- characteristics' prices, after discounts; only line p_tid when p_tid > 0). The other arguments
-- are kept for the callers' signature.
DELIMITER //
DROP FUNCTION IF EXISTS fnc_order //
CREATE FUNCTION fnc_order(p_uzid INT, p_tid INT, p_what VARCHAR(20), p_mode INT, p_a INT, p_b INT,
                          p_s1 VARCHAR(255), p_s2 VARCHAR(255), p_s3 VARCHAR(255)) RETURNS VARCHAR(255) CHARSET utf8mb4
READS SQL DATA
BEGIN
  DECLARE w VARCHAR(20);
  SET w = LOWER(TRIM(IFNULL(p_what, '')));
  IF NOT EXISTS (SELECT 1 FROM uz WHERE uzid = p_uzid) THEN
    RETURN NULL;
  END IF;
  IF w = 'num' THEN
    RETURN fnc_get_order_number(p_uzid, NULL, p_uzid);
  ELSEIF w = 'dat' THEN
    RETURN fnc_get_order_data(p_uzid);
  ELSEIF w = 'kl' THEN
    RETURN fnc_get_clients_name(p_uzid);
  ELSEIF w = 'sum' THEN
    RETURN (SELECT CAST(ROUND(IFNULL(SUM(t.tkiek * (t.tkaina + IFNULL(ch.suma, 0)) * (1 - t.tnuol / 100)), 0), 2) AS CHAR)
            FROM turuz t
            LEFT JOIN (SELECT c.tid, SUM(c.kaina) AS suma FROM turuz_charakt c GROUP BY c.tid) ch ON ch.tid = t.tid
            WHERE t.uzid = p_uzid AND t.del_date IS NULL AND (IFNULL(p_tid, 0) <= 0 OR t.tid = p_tid));
  END IF;
  RETURN NULL;
END //
DELIMITER ;
